#!/usr/bin/env bash
# Builds and starts CDI R/W Editor with the stand-in CDI unit on /dev/ttyUSB0, under the current
# display, or under a fresh Xvfb when there is none.
source "$(dirname "${BASH_SOURCE[0]}")/setup.sh" src/CDIEditor.vbproj stubs/CDIUnit/CDIUnit.vbproj
start_unit /dev/ttyUSB0 "$ROOT/stubs/CDIUnit/CDIUnit.txt"
echo "The stand-in CDI unit answers on /dev/ttyUSB0: choose it under Tool > Serial Port."
cd "$APP"
if [ -n "${DISPLAY:-}" ]; then
    LD_PRELOAD=$PRELOAD mono CDIEditor.exe
else
    LD_PRELOAD=$PRELOAD xvfb-run -a -s "-screen 0 1280x900x24" mono CDIEditor.exe
fi
