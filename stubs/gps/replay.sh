#!/usr/bin/env bash
# Stand-in for a GPS receiver on a serial port (a device, not rebuilt here): socat makes a pty
# pair, links the end the program opens at PORT, and this script replays the NMEA sentences of
# FILE into the other end, a line a second. The program needs stubs/gps/ptymodem.so in its
# LD_PRELOAD to open the pty as a serial port.
# Usage: stubs/gps/replay.sh FILE PORT
set -e
file=$1 port=$2
while IFS= read -r line; do
    sleep 1
    printf '%s\r\n' "$line"
done < "$file" | socat -u - PTY,link="$port",rawer
