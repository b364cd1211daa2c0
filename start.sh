#!/usr/bin/env bash
# Builds the program and starts it under Mono (on $DISPLAY, or under Xvfb when there is none).
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src/App.vbproj -v q -nologo
cd src/bin/Debug/net48
export MONO_IOMAP=all
if [ -n "${DISPLAY:-}" ]; then exec mono App.exe; else exec xvfb-run -a -s "-screen 0 1280x1024x24" mono App.exe; fi
