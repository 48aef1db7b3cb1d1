#!/usr/bin/env bash
# Builds the program, the controller stand-in and the tests, and runs the tests (under Xvfb when no display is set).
cd "$(dirname "$0")/.."
source ./umgebung.sh
run="dotnet test tests --blame-hang-timeout 10m"
if [ -z "$DISPLAY" ]; then xvfb-run -a -s "-screen 0 1024x768x24" $run "$@"; else $run "$@"; fi
