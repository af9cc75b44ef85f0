#!/usr/bin/env bash
# Sourced by test.sh and start.sh: installs what is missing from Debian's packages, builds the
# program, the stand-ins and the tests, and defines start_unit, which starts the stand-in CDI unit.
set -euo pipefail
ROOT=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
APP=$ROOT/src/bin/Debug/net48
UNIT=$ROOT/stubs/CDIUnit/bin/Debug/net48/CDIUnit.exe
PRELOAD=$ROOT/stubs/ptyioctl/ptyioctl.so
export MONO_IOMAP=all

missing=""
for p in mono-complete xvfb xauth socat gcc xdg-utils mupdf procps; do
    dpkg -s "$p" >/dev/null 2>&1 || missing="$missing $p"
done
if [ -n "$missing" ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $missing >/dev/null
fi

gcc -shared -fPIC -O2 -o "$PRELOAD" "$ROOT/stubs/ptyioctl/ptyioctl.c" -ldl
for p in "$@"; do
    dotnet build "$ROOT/$p" -nologo -v q -clp:ErrorsOnly
done

# start_unit PORT [DATAFILE]: a pseudo-terminal pair whose one end is linked as PORT, with the
# stand-in unit on the other end; without DATAFILE nobody answers there. Both stop with this shell.
PIDS=()
trap 'kill "${PIDS[@]}" 2>/dev/null || true' EXIT
start_unit() {
    local other="/tmp/cdiunit.${1##*/}"
    socat pty,raw,echo=0,link="$1" pty,raw,echo=0,link="$other" & PIDS+=($!)
    while [ ! -e "$1" ] || [ ! -e "$other" ]; do sleep 0.1; done
    if [ $# -gt 1 ]; then
        mono "$UNIT" "$other" "$2" & PIDS+=($!)
    fi
}
