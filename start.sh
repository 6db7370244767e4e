#!/bin/bash
# Builds BelraTra and the stand-in device, starts the device on its pseudo-terminal
# (stubs/link.sh, /dev/ttyUSB0 by default) and runs the program under Mono; the device stops
# when the program exits. Without a display the program runs under xvfb-run. Help > View Help
# opens the .chm beside the exe in the viewer MONO_HELP_VIEWER names (Debian's xchm).
set -e
cd "$(dirname "$0")"
dotnet build -nologo -v q src/BelraTra.vbproj
cd src/bin/Debug/net48
xvfb=""; [ -z "$DISPLAY" ] && xvfb="xvfb-run -a"
export MONO_HELP_VIEWER=${MONO_HELP_VIEWER:-xchm}
exec ../../../../stubs/link.sh run $xvfb mono BelraTra.exe "$@"
