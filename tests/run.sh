#!/usr/bin/env bash
# Builds the program, the stand-ins and the tests, starts the search service stand-in and runs
# every test under Xvfb, with the GPS stand-in's modem-line shim preloaded.
set -euo pipefail
cd "$(dirname "$0")/.."
gcc -shared -fPIC -o stubs/gps/ptymodem.so stubs/gps/ptymodem.c -ldl
dotnet build stubs/SearchService/SearchService.vbproj
mono stubs/SearchService/bin/Debug/net48/SearchService.exe 8731 &
service=$!
trap 'kill $service' EXIT
for i in $(seq 50); do (echo > /dev/tcp/127.0.0.1/8731) 2>/dev/null && break; sleep 0.2; done
export SEARCH_SERVICE_URL=http://127.0.0.1:8731/
log=$(mktemp)
LD_PRELOAD=$PWD/stubs/gps/ptymodem.so xvfb-run -a dotnet test tests/PhoneSearchMobile.Tests | tee "$log"
sed -n 's/.*Failed: *\([0-9]*\), Passed: *\([0-9]*\),.*/\2 passed, \1 failed/p' "$log"
