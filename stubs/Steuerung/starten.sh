#!/usr/bin/env bash
# Starts the controller stand-in (Steuerung.exe) on a pseudo-terminal pair made by socat:
# DIR/dev is the stand-in's end, DIR/com1 the program's COM1. Runs until killed.
# bash stubs/Steuerung/starten.sh DIR [--typ 4I|4J|6J|C2|1I] [--fehler]
d=$1; shift
socat pty,raw,echo=0,link="$d/dev" pty,raw,echo=0,link="$d/com1" &
while [ ! -e "$d/dev" ] || [ ! -e "$d/com1" ]; do sleep 0.1; done
exec mono "$(dirname "$0")/bin/Debug/net48/Steuerung.exe" "$d/dev" "$@"
