#!/usr/bin/env bash
# Builds the program and starts it under Mono (on $DISPLAY, or under Xvfb when there is none).
set -euo pipefail
cd "$(dirname "$0")"
command -v osmconvert >/dev/null || { apt-get update -q && apt-get install -y -q osmctools; }
for project in src/App.vbproj stubs/web/Web.vbproj stubs/sim/Prepar3D/Prepar3D.vbproj; do dotnet build $project -v q -nologo; done
# The stand-in cmd.exe (stubs/cmd) goes beside the program: Mono's Process.Start finds it in the current folder.
dotnet build stubs/cmd/cmd.vbproj -v q -nologo -o src/bin/Debug/net48
# The simulator's install: stubs/sim stands in for it, registered where the program looks for it.
reg="$HOME/.mono/registry/CurrentUser/software/lockheed martin/prepar3d v2"
mkdir -p "$reg"
printf '<values>\n<value name="AppPath" type="string">%s</value>\n</values>\n' "$PWD/stubs/sim" > "$reg/values.xml"
# The web hosts the program calls: stubs/web answers them as its HTTP proxy, until the program exits.
port=${WEB_PORT:-8400}
(cd stubs/web && exec mono bin/Debug/net48/Web.exe $port) &
trap "kill $!" EXIT
export http_proxy=http://127.0.0.1:$port/
cd src/bin/Debug/net48
export MONO_IOMAP=all
if [ -n "${DISPLAY:-}" ]; then mono App.exe; else xvfb-run -a -s "-screen 0 1280x1024x24 -ac" mono App.exe; fi
