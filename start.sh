#!/usr/bin/env bash
# Starts ZalnoNia the way its users run it: the data root laid out, MONO_IOMAP=all, and under
# xvfb-run where there is no display. Arguments go to ZalnoNia (loadhide starts it hidden).
# REQUEST (default helpcmd|showmain; empty for none) is posted as a first help request.
# The documentation server stand-in is started in the background first, on port 8443, and
# stopped when ZalnoNia ends.
set -e
cd "$(dirname "$0")"
export TELTANOR_DATAROOT="${TELTANOR_DATAROOT:-/tmp/teltanor}" MONO_IOMAP=all PATH="$HOME/.local/share/zalnonia-hostapps/bin:$PATH" \
  MONO_REGISTRY_PATH="$HOME/.local/share/zalnonia-hostapps/registry"
for project in src/ZalnoNia stubs/docserver/DocServer stubs/hostapps/HostApps; do
  [ -f "$(dirname $project)/bin/Debug/net48/$(basename $project).exe" ] || dotnet build $project.vbproj -v q -nologo
done
./setup.sh
request="${REQUEST-helpcmd|showmain}"
[ -z "$request" ] || echo "$request" >> "$TELTANOR_DATAROOT/xds/helprequests.txt"
mono stubs/docserver/bin/Debug/net48/DocServer.exe 8443 stubs/docserver/content >> "$TELTANOR_DATAROOT/log/docserver.log" 2>&1 &
trap "kill $! 2>/dev/null" EXIT
if [ -n "$DISPLAY" ]; then
  mono src/bin/Debug/net48/ZalnoNia.exe "$@"
else
  xvfb-run -a -s "-screen 0 1280x1024x24" mono src/bin/Debug/net48/ZalnoNia.exe "$@"
fi
