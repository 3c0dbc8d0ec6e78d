#!/usr/bin/env bash
# Builds the stand-ins of stubs/ (see README): the HAMLOG user32 library, the web logs' proxy
# and its certificates.
set -euo pipefail
cd "$(dirname "$0")"
gcc -shared -fPIC -O2 -o hamlog/libuser32.so hamlog/user32.c
dotnet build weblogs/WebLogs.vbproj -nologo -v q
bash weblogs/certs.sh weblogs/certs
