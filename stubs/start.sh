#!/usr/bin/env bash
# Starts the program with its stand-ins:  stubs/start.sh PICTURE [VERSION]
# In the folder run/, the camera car stand-in (car.sh) sends PICTURE on COM1 and the website
# stand-in announces VERSION (default 1.0) on port 8731, storing what it receives in run/website;
# the program starts there with http_proxy pointing at the website. Both end with the program.
set -eu
root=$(cd "$(dirname "$0")/.." && pwd)
picture=$(realpath "$1")
dotnet build "$root/src/eSmartCar.vbproj" && dotnet build "$root/stubs/WebSite/WebSite.vbproj"
mkdir -p "$root/run/website" && cd "$root/run"
"$root/stubs/car.sh" "$picture" & car=$!
mono "$root/stubs/WebSite/bin/Debug/net48/WebSite.exe" 8731 "${2:-1.0}" website & site=$!
trap 'kill $car $site 2>/dev/null' EXIT
http_proxy=http://localhost:8731 mono "$root/src/bin/Debug/net48/eSmartCar.exe"
