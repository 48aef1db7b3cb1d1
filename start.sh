#!/usr/bin/env bash
# Builds and starts the program with the controller stand-in of stubs/ on COM1.
# ./start.sh [--typ 4I|4J|6J|C2|1I] [--fehler]   (headless: xvfb-run -a ./start.sh)
set -e
cd "$(dirname "$0")"
source ./umgebung.sh
dotnet build src -v q -nologo | grep -E "error|Error" || true
dotnet build stubs/Steuerung -v q -nologo | grep -E "error|Error" || true
d=$(mktemp -d /tmp/pdi-XXXXXX)
trap 'pkill -f "$d"; rm -rf "$d"' EXIT
bash stubs/Steuerung/starten.sh "$d" "$@" &
while [ ! -e "$d/com1" ]; do sleep 0.1; done
cd src/bin/Debug/net48
COM1="$d/com1" mono WindowsApplication1.exe
