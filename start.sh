#!/usr/bin/env bash
# Builds JT_Linker and its stand-ins and starts it under Mono (see README).
set -euo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
dotnet build "$here/src/JTLinker.vbproj" -nologo -v q
bash "$here/stubs/build.sh"
export MONO_IOMAP=all LANG=ja_JP.UTF-8
export LD_LIBRARY_PATH="$here/stubs/hamlog${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}"
export HAMLOG_RECORD="${HAMLOG_RECORD-$here/hamlog-record.txt}"
export CLOCK_RECORD="${CLOCK_RECORD-$here/clock-record.txt}"
# The program is started in its own folder, where the Quick Guide lies beside it.
cd "$here/src/bin/Debug/net48"
if [ -n "${DISPLAY:-}" ]; then
  exec mono JTLinker.exe
else
  exec xvfb-run -a mono JTLinker.exe
fi
