#!/usr/bin/env bash
# Builds and starts the program on the stage stand-in, in the current folder (which holds stage.ini and the log):
# socat makes a pseudo-terminal pair, the stand-in serves the drives on one end and COMPORT in stage.ini
# names the other. Usage: stubs/start-with-stand-in.sh [XY|XYZ] [homed] [oldstyle]
# Lines typed here go to the stand-in: "B1" presses the joystick button.
set -e
top=$(cd "$(dirname "$0")/.." && pwd)
dotnet build "$top/src/JalleTro.vbproj" -v q -nologo > /dev/null
dotnet build "$top/stubs/StageStandIn/StageStandIn.vbproj" -v q -nologo > /dev/null
source "$top/stubs/serial-env.sh"
port="$PWD/stage-port"
socat pty,raw,echo=0,link="$port" pty,raw,echo=0,link="$port.drives" &
trap 'kill $(jobs -p) 2>/dev/null' EXIT
while [ ! -e "$port.drives" ]; do sleep 0.1; done
grep -qs '^\[STAGE_CONTROLLER\]' stage.ini || printf '[STAGE_CONTROLLER]\n' >> stage.ini
grep -q '^COMPORT=' stage.ini && sed -i "s|^COMPORT=.*|COMPORT= $port|" stage.ini || sed -i "/^\[STAGE_CONTROLLER\]/a COMPORT= $port" stage.ini
mono "$top/stubs/StageStandIn/bin/Debug/net48/StageStandIn.exe" "$port.drives" "${1:-XY}" "${@:2}" <&0 &
mono "$top/src/bin/Debug/net48/JalleTro.exe"
