#!/usr/bin/env bash
# Installs what is needed, builds, and runs all the tests under a fresh Xvfb, with the stand-in
# CDI unit on /dev/ttyUSB0 and a port where nobody answers on /dev/ttyUSB1.
source "$(dirname "${BASH_SOURCE[0]}")/setup.sh" tests/CDIEditor.Tests.vbproj stubs/CDIUnit/CDIUnit.vbproj
start_unit /dev/ttyUSB0 "$ROOT/stubs/CDIUnit/CDIUnit.txt"
start_unit /dev/ttyUSB1
RUNNER=${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
cd "$ROOT/tests/bin/Debug/net48"
rc=0
LD_PRELOAD=$PRELOAD xvfb-run -a -s "-screen 0 1280x900x24" \
    mono "$RUNNER" CDIEditor.Tests.dll -parallel none -noshadow -xml results.xml || rc=$?
passed=$(grep -o 'passed="[0-9]*"' results.xml | head -1 | tr -dc 0-9)
failed=$(grep -o 'failed="[0-9]*"' results.xml | head -1 | tr -dc 0-9)
echo "$passed passed, $failed failed"
exit $rc
