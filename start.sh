#!/bin/bash
# Builds the program and the stand-in server (stubs/), starts the stand-in on 127.0.0.1, points the
# program's proxy settings at it and starts the program. Port: first argument, default 8642.
set -u
cd "$(dirname "$0")"
PORT=${1:-8642}
dotnet build stubs/StandIn.vbproj -nologo -v q || exit 1
dotnet build src/FreeTvDB.vbproj -nologo -v q || exit 1
BIN=src/bin/Debug/net48
touch "$BIN/Config.ini"
sed -i '/^proxy=/d;/^proxyAddress=/d;/^proxyPort=/d' "$BIN/Config.ini"
printf 'proxy=Y\nproxyAddress=127.0.0.1\nproxyPort=%s\n' "$PORT" >> "$BIN/Config.ini"
dotnet stubs/bin/Debug/net10.0/StandIn.dll "$PORT" > "$BIN/standin.log" 2>&1 &
trap "kill $!" EXIT
cd "$BIN"
if [ -z "${DISPLAY:-}" ]; then XVFB="xvfb-run -a"; else XVFB=""; fi
MONO_IOMAP=all $XVFB mono FreeTvDB.exe
