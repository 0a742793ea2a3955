#!/bin/bash
# Stand-in for plugging the detector in by USB: builds what is missing (the detector stand-in in
# Detector/ and the serial adapter's ioctl library ptyioctl.so), makes a pseudo-terminal pair with
# socat, links the program's end as /dev/ttyUSB<N>, and runs the detector stand-in on the other end
# with the units given, until it is stopped (Ctrl+C or a signal), which unplugs it.
# Usage: stubs/plug-detector.sh N FOLDER [UNIT ...]   (no UNIT: nothing answers)
#   UNIT: brandmodel,devicetype,revision,major,minor,blocksize; FOLDER gets unit<devicetype>.bin
# With no arguments it only builds.
set -e
here=$(cd "$(dirname "$0")" && pwd)
[ -f "$here/ptyioctl.so" ] || gcc -shared -fPIC -O2 -o "$here/ptyioctl.so" "$here/ptyioctl.c" -ldl
[ -f "$here/Detector/bin/Debug/net48/Detector.exe" ] || dotnet build -v q "$here/Detector" >&2
[ $# -ge 2 ] || exit 0
n=$1
shift
socat pty,raw,echo=0,link=/tmp/detector$n pty,raw,echo=0,link=/dev/ttyUSB$n &
pids=$!
trap 'kill $pids 2>/dev/null; wait' EXIT
trap 'exit 0' INT TERM
while [ ! -e /tmp/detector$n ] || [ ! -e /dev/ttyUSB$n ]; do sleep 0.1; done
LD_PRELOAD="$here/ptyioctl.so" mono "$here/Detector/bin/Debug/net48/Detector.exe" /tmp/detector$n "$@" &
pids="$pids $!"
wait
