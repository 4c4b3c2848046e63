#!/bin/bash
# Builds the program and its stand-ins into out/, starts the DNS API stand-in on loopback, points
# the program's API address at it and runs the program under Mono; the stand-in stops when it ends.
# Needs a display: DISPLAY, or run it as `xvfb-run -a ./start.sh`.
set -e
cd "$(dirname "$0")"
port=${API_PORT:-8642}
key=${API_KEY:-YOUR_API_KEY}
dotnet build src -o out
dotnet build stubs/winvnc -o out/vnc
dotnet build stubs/dnsapi -o out/dnsapi
perl -0pi -e "s|(\"apiUrl\".*?<value>)[^<]*|\${1}http://127.0.0.1:$port/|s" out/DreamSupport.exe.config
mono out/dnsapi/DnsApi.exe "$port" "$key" stubs/records.tsv &
trap "kill $!" EXIT
until (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null; do sleep 0.2; done
MONO_IOMAP=all mono out/DreamSupport.exe
