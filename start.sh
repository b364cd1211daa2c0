#!/usr/bin/env bash
# Builds the program and starts it under Mono (on $DISPLAY, or under Xvfb when there is none).
set -euo pipefail
cd "$(dirname "$0")"
command -v osmconvert >/dev/null || { apt-get update -q && apt-get install -y -q osmctools; }
dotnet build src/App.vbproj -v q -nologo
# The stand-in cmd.exe (stubs/cmd) goes beside the program: Mono's Process.Start finds it in the current folder.
dotnet build stubs/cmd/cmd.vbproj -v q -nologo -o src/bin/Debug/net48
# The simulator's install: stubs/sim stands in for it, registered where the program looks for it.
reg="$HOME/.mono/registry/CurrentUser/software/lockheed martin/prepar3d v2"
mkdir -p "$reg"
printf '<values>\n<value name="AppPath" type="string">%s</value>\n</values>\n' "$PWD/stubs/sim" > "$reg/values.xml"
cd src/bin/Debug/net48
export MONO_IOMAP=all
if [ -n "${DISPLAY:-}" ]; then exec mono App.exe; else exec xvfb-run -a -s "-screen 0 1280x1024x24" mono App.exe; fi
