#!/bin/sh
# README's start command: builds the updater and the stand-ins, starts the update server stand-in
# on 127.0.0.1:8085 (App.config's UpdateServer), puts the sc stand-in on the PATH and runs the
# updater under Mono, with its arguments (e.g. -force).
set -e
cd "$(dirname "$0")/.."
dotnet build -c Release --nologo -v q src/App.vbproj
sh stubs/setup.sh
mono stubs/WebServer/bin/Release/net48/WebServer.exe 8085 build/server.log stubs/web build/site &
server=$!
trap 'kill $server' EXIT
export PATH="$PWD/stubs/path:$PATH" SC_SERVICES_FILE="$PWD/build/services.txt"
cd src/bin/Release/net48
if [ -n "$DISPLAY" ]; then mono InovarUpdater.exe "$@"; else xvfb-run -a mono InovarUpdater.exe "$@"; fi
