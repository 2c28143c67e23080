#!/bin/sh
# Stand-in for a GPS receiver on a serial port: makes a pseudo-terminal linked at FOLDER/COMn and
# writes the NMEA sentences of FILE to it, one group (from one $GPGGA line to the next) a second,
# over and over until it is stopped. Needs Debian's socat.
# Usage: gps-receiver.sh FOLDER N [FILE]   (FILE defaults to sample.nmea beside this script)
file=${3:-$(dirname "$0")/sample.nmea}
while :; do
  awk '/^\$GPGGA/ && group != "" { printf "%s", group; fflush(); system("sleep 1"); group = "" }
       { group = group $0 "\n" }
       END { printf "%s", group; fflush(); system("sleep 1") }' "$file" || exit 1
done | exec socat -u STDIN PTY,link="$1/COM$2",raw,echo=0
