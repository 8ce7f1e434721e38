#!/bin/bash
# Builds and starts MyStarter24 under Mono the way a user meets it here: in the tray of Debian's
# trayer, with the stand-ins of stubs/ for the service manager, the browser and the update server.
set -e
cd "$(dirname "$0")"
dotnet build src/MyStarter24.vbproj -nologo -v q
dotnet build stubs/AutoUpdate24/AutoUpdate24.vbproj -nologo -v q

# Service manager stand-in: its store gets the sample services when it is empty.
export MYSTARTER24_SERVICES="${MYSTARTER24_SERVICES:-$HOME/.mystarter24/services}"
mkdir -p "$MYSTARTER24_SERVICES"
[ -n "$(ls -A "$MYSTARTER24_SERVICES")" ] || cp stubs/services/* "$MYSTARTER24_SERVICES/"

# Windows always has the Run key; Mono's registry store needs it made.
mkdir -p "$HOME/.mono/registry/CurrentUser/software/microsoft/windows/currentversion/run"

# Browser stand-in first on PATH; it logs to MYSTARTER24_BROWSER_LOG.
export PATH="$PWD/stubs:$PATH"

# Update server stand-in, reached as the HTTP proxy.
serve="$HOME/.mystarter24/update"
mkdir -p "$serve"
cp -r stubs/update/. "$serve/"
cp stubs/AutoUpdate24/bin/Debug/net48/AutoUpdate24.exe "$serve/_software/"
port="${MYSTARTER24_UPDATE_PORT:-8024}"
python3 stubs/updateserver.py "$serve" "$port" 2>/dev/null & pids="$!"
export http_proxy="http://127.0.0.1:$port"

if [ -z "$DISPLAY" ]; then
  Xvfb :24 -screen 0 1024x768x24 & pids="$pids $!"
  export DISPLAY=:24
  sleep 1
fi
pgrep -x trayer >/dev/null || { trayer --edge bottom --align right --widthtype pixel --width 64 --height 24 & pids="$pids $!"; }
trap 'kill $pids 2>/dev/null' EXIT

export MONO_IOMAP=all
mono src/bin/Debug/net48/MyStarter24.exe
