#!/usr/bin/env bash
# Lays out ZalnoNia's data root (TELTANOR_DATAROOT, all lower case; default /tmp/teltanor).
# Windows' file system ignores case and this one doesn't, so Docs and Updates are links to
# docs and updates. log/LOGGINGON.txt turns ZalnoNia's log on.
set -e
root="${TELTANOR_DATAROOT:-/tmp/teltanor}"
mkdir -p "$root"/{docs,updates,log,video,xds,qccuser}
[ -e "$root/Docs" ] || ln -s docs "$root/Docs"
[ -e "$root/Updates" ] || ln -s updates "$root/Updates"
touch "$root/log/LOGGINGON.txt"
