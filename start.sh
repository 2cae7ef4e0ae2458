#!/usr/bin/env bash
# Starts ZalnoNia the way its users run it: the data root laid out, MONO_IOMAP=all, and under
# xvfb-run where there is no display. Arguments go to ZalnoNia (loadhide starts it hidden).
# REQUEST (default helpcmd|showmain; empty for none) is posted as a first help request.
set -e
cd "$(dirname "$0")"
export TELTANOR_DATAROOT="${TELTANOR_DATAROOT:-/tmp/teltanor}" MONO_IOMAP=all
./setup.sh
request="${REQUEST-helpcmd|showmain}"
[ -z "$request" ] || echo "$request" >> "$TELTANOR_DATAROOT/xds/helprequests.txt"
[ -f src/bin/Debug/net48/ZalnoNia.exe ] || dotnet build src/ZalnoNia.vbproj -v q -nologo
if [ -n "$DISPLAY" ]; then
  exec mono src/bin/Debug/net48/ZalnoNia.exe "$@"
else
  exec xvfb-run -a -s "-screen 0 1280x1024x24" mono src/bin/Debug/net48/ZalnoNia.exe "$@"
fi
