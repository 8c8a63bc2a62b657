#!/bin/sh
# Starts the device stand-in, then the program on a serial port list that holds that stand-in
# alone (its pseudo-terminal bound over /dev/ttyS0 inside a mount namespace of its own), then
# the game stand-in in the foreground, which reads "name value" lines from this terminal.
# Ctrl-C ends the game stand-in; closing the window ends the rest.
set -e
cd "$(dirname "$0")"
make -s build
B=$PWD/stubs/bin
BOX=$(mktemp)
"$B/lightbox" > "$BOX" &
DEVICE=$!
until [ -s "$BOX" ]; do sleep 0.1; done
tail -n +2 -f "$BOX" &
SHOWN=$!
unshare -m sh -c "mount --bind $(head -1 "$BOX") /dev/ttyS0 && LD_LIBRARY_PATH=$B LD_PRELOAD=$B/libserialline.so exec mono src/bin/Debug/net48/WindowsApplication1.exe" &
PROGRAM=$!
trap 'echo game ended' INT
"$B/Race_Steam" || true
wait $PROGRAM || true
kill $DEVICE $SHOWN
rm -f "$BOX"
