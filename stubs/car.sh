#!/usr/bin/env bash
# Stand-in for the camera car (a device). Run in the program's working directory:
#   car.sh PICTURE [WIDTH HEIGHT]
# links COM1 there to a pseudo-terminal (Debian's socat) and writes into its other end, again and
# again until stopped, a frame made from PICTURE scaled to WIDTH x HEIGHT (default 200 x 100) by
# ImageMagick: the bytes 0 255 1 0, then the gray bytes row by row.
set -eu
picture=$1 width=${2:-200} height=${3:-100}
frame=$(mktemp)
{ printf '\0\377\1\0'; convert "$picture" -resize "${width}x${height}!" -depth 8 gray:-; } > "$frame"
socat pty,raw,echo=0,link=COM1 pty,raw,echo=0,link=car &
trap 'kill $!; rm -f "$frame"' EXIT
while [ ! -e car ]; do sleep 0.1; done
exec 3> car
while cat "$frame" >&3; do sleep 0.2; done
