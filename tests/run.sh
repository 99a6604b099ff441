#!/bin/bash
# Installs what is missing, builds the program, its tests and the stand-in server (stubs/),
# starts the stand-in, and runs the tests under Mono inside xvfb-run. Prints "N passed, N failed".
set -u
cd "$(dirname "$0")/.."
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null || ! command -v xauth >/dev/null || ! command -v xdg-open >/dev/null; then
    apt-get update && DEBIAN_FRONTEND=noninteractive apt-get install -y mono-complete xvfb xauth xdg-utils || exit 1
fi
dotnet build stubs/StandIn.vbproj -nologo -v q || exit 1
dotnet build tests/FreeTvDB.Tests.vbproj -nologo -v q || exit 1
OUT=tests/bin/Debug/net48
RUNNER="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')xunit.runner.console/2.9.3/tools/net48"
cp "$RUNNER"/* "$OUT"/
PORT=${STANDIN_PORT:-8642}
dotnet stubs/bin/Debug/net10.0/StandIn.dll "$PORT" > "$OUT/standin.log" 2>&1 &
STANDIN=$!
for i in $(seq 1 50); do (echo > /dev/tcp/127.0.0.1/$PORT) 2>/dev/null && break; sleep 0.2; done
rm -f "$OUT/results.xml"
STANDIN_PORT=$PORT MONO_IOMAP=all setsid xvfb-run -a -s "-screen 0 1280x1024x24" \
    mono --debug "$OUT/xunit.console.exe" "$OUT/FreeTvDB.Tests.dll" -noappdomain -parallel none -xml "$OUT/results.xml" "$@" &
RUN=$!
# the runner has been seen to hang at exit after writing its results: end it then
for i in $(seq 1 3000); do
    kill -0 $RUN 2>/dev/null || break
    if grep -q '</assemblies>' "$OUT/results.xml" 2>/dev/null; then
        for j in $(seq 1 20); do kill -0 $RUN 2>/dev/null || break; sleep 1; done
        kill -- -$RUN 2>/dev/null; break
    fi
    sleep 1
done
wait $RUN
RC=$?
grep -q '</assemblies>' "$OUT/results.xml" 2>/dev/null && RC=0
kill $STANDIN 2>/dev/null
PASSED=$(grep -o '<assembly [^>]*' "$OUT/results.xml" 2>/dev/null | grep -o ' passed="[0-9]*"' | grep -o '[0-9]*')
FAILED=$(grep -o '<assembly [^>]*' "$OUT/results.xml" 2>/dev/null | grep -o ' failed="[0-9]*"' | grep -o '[0-9]*')
echo "${PASSED:-0} passed, ${FAILED:-1} failed"
[ "$RC" = 0 ] && [ "${FAILED:-1}" = 0 ] && [ "${PASSED:-0}" != 0 ]
