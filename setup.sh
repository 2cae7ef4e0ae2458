#!/usr/bin/env bash
# Lays out ZalnoNia's data root (TELTANOR_DATAROOT, all lower case; default /tmp/teltanor).
# Windows' file system ignores case and this one doesn't, so Docs and Updates are links to
# docs and updates. log/LOGGINGON.txt, made when the log folder is first laid out, turns
# ZalnoNia's log on.
# Makes the documentation server stand-in's certificate once, has Mono trust it, and puts the
# listener's certificate files in place for ports 8443 (the start command's) and 8444 (the
# tests').
# Puts the host program stand-in (stubs/hostapps, built first) in place under the names
# ZalnoNia starts: qssnetpdfviewer.exe under the data root's exe/TELTANORControlCenter, the
# default browser (Mono's registry, which the commands keep in ~/.local/share/zalnonia-hostapps/registry
# by MONO_REGISTRY_PATH, holds its open command; the path must be lower case) and explorer.exe, a
# script in ~/.local/share/zalnonia-hostapps/bin, which the commands put on PATH.
set -e
cd "$(dirname "$0")"
root="${TELTANOR_DATAROOT:-/tmp/teltanor}"
[ -d "$root/log" ] || { mkdir -p "$root/log"; touch "$root/log/LOGGINGON.txt"; }
mkdir -p "$root"/{docs,updates,video,xds,qccuser}
[ -e "$root/Docs" ] || ln -s docs "$root/Docs"
[ -e "$root/Updates" ] || ln -s updates "$root/Updates"

mono="$HOME/.config/.mono"
mkdir -p "$mono/new-certs/Trust" "$mono/httplistener"
if [ ! -f "$mono/zalnonia-docserver.pem" ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=localhost" \
    -addext "subjectAltName=DNS:localhost,IP:127.0.0.1,DNS:127.0.0.1" \
    -keyout "$mono/zalnonia-docserver.key" -out "$mono/zalnonia-docserver.pem" 2>/dev/null
fi
cp "$mono/zalnonia-docserver.pem" "$mono/new-certs/Trust/$(openssl x509 -hash -noout -in "$mono/zalnonia-docserver.pem").0"
for port in 8443 8444; do
  openssl x509 -in "$mono/zalnonia-docserver.pem" -outform DER -out "$mono/httplistener/$port.cer"
  openssl rsa -in "$mono/zalnonia-docserver.key" -outform PVK -pvk-none -out "$mono/httplistener/$port.pvk" 2>/dev/null
done

hostapp=stubs/hostapps/bin/Debug/net48/HostApps.exe
hosts="$HOME/.local/share/zalnonia-hostapps"
mkdir -p "$root/exe/TELTANORControlCenter" "$hosts/bin"
cp "$hostapp" "$root/exe/TELTANORControlCenter/qssnetpdfviewer.exe"
cp "$hostapp" "$hosts/browser.exe"
cp "$hostapp" "$hosts/explorer.exe"
printf '#!/bin/sh\nexec mono "%s/explorer.exe" "$@"\n' "$hosts" > "$hosts/bin/explorer.exe"
chmod +x "$hosts/bin/explorer.exe"
command="${MONO_REGISTRY_PATH:-/etc/mono/registry}/ClassesRoot/http/shell/open/command"
mkdir -p "$command"
printf '<values><value name="" type="string">"%s/browser.exe" "%%1"</value></values>\n' "$hosts" > "$command/values.xml"
