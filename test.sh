#!/usr/bin/env bash
# Builds everything and runs the tests (under xvfb-run where there is no display); the last
# line is "N passed, N failed".
set -e
cd "$(dirname "$0")"
export MONO_IOMAP=all PATH="$HOME/.local/share/zalnonia-hostapps/bin:$PATH" \
  MONO_REGISTRY_PATH="$HOME/.local/share/zalnonia-hostapps/registry"
rm -rf tests/ZalnoNia.Tests/TestResults
for project in src/ZalnoNia.vbproj stubs/docserver/DocServer.vbproj stubs/hostapps/HostApps.vbproj; do
  dotnet build $project -v q -nologo
done
./setup.sh
run=(dotnet test tests/ZalnoNia.Tests/ZalnoNia.Tests.vbproj -v q -nologo --logger "trx;LogFileName=results.trx")
if [ -n "$DISPLAY" ]; then "${run[@]}" || true; else xvfb-run -a -s "-screen 0 1280x1024x24" "${run[@]}" || true; fi
trx=tests/ZalnoNia.Tests/TestResults/results.trx
[ -f "$trx" ] || { echo "0 passed, 1 failed"; exit 1; }
passed=$(grep -o 'passed="[0-9]*"' "$trx" | head -1 | tr -dc 0-9)
failed=$(grep -o 'failed="[0-9]*"' "$trx" | head -1 | tr -dc 0-9)
echo "$passed passed, $failed failed"
[ "$failed" = 0 ] && [ "$passed" -gt 0 ]
