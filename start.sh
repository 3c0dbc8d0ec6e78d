#!/usr/bin/env bash
# Builds JT_Linker and its stand-ins and starts it under Mono (see README).
set -euo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
dotnet build "$here/src/JTLinker.vbproj" -nologo -v q
bash "$here/stubs/build.sh"
export MONO_IOMAP=all LANG=ja_JP.UTF-8
# HAMLOG, the PC clock, TQSL and the web logs: the stand-ins of stubs/.
export LD_LIBRARY_PATH="$here/stubs/hamlog${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}"
export HAMLOG_RECORD="${HAMLOG_RECORD-$here/hamlog-record.txt}"
export CLOCK_RECORD="${CLOCK_RECORD-$here/clock-record.txt}"
export ComSpec="$here/stubs/tqsl/cmd"
port="${WEBLOGS_PORT:-18080}"
data="${WEBLOGS_DATA:-$here/weblogs-data}"
mkdir -p "$data"
mono "$here/stubs/weblogs/bin/Debug/net48/WebLogs.exe" "$port" "$data" "$here/stubs/weblogs/certs/server.pfx" &
weblogs=$!
trap 'kill $weblogs 2>/dev/null' EXIT
export http_proxy="http://127.0.0.1:$port" https_proxy="http://127.0.0.1:$port"
# The program is started in its own folder, where the Quick Guide lies beside it.
cd "$here/src/bin/Debug/net48"
if [ -n "${DISPLAY:-}" ]; then
  mono JTLinker.exe
else
  xvfb-run -a -s -noreset mono JTLinker.exe
fi
