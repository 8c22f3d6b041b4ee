#!/usr/bin/env bash
# Start command for running the program with no handler hardware: builds the program, the
# handler stand-in (stubs/HandlerStandIn) and the serial link library (stubs/serialfix.c), makes
# the serial link (a socat pseudo-terminal pair: the program's end /tmp/torlelio/handler, the
# stand-in's end /tmp/torlelio/standin), starts the stand-in and runs the program under Mono.
# The link and the stand-in stop when the program exits.
#   bash stubs/start.sh [stand-in arguments, e.g. --slots 1-5,9 --size 32 --absent F]
# Lines typed here go to the stand-in (set E36 0, press E25, take 3, put stage, size 16, state).
set -euo pipefail
cd "$(dirname "$0")/.."
link=/tmp/torlelio
exe=src/bin/Debug/net48/TorleLio.exe
lib=$PWD/stubs/serialfix.so

dotnet build src -nologo -v q
dotnet build stubs/HandlerStandIn -nologo -v q
if [ ! -f "$lib" ] || [ stubs/serialfix.c -nt "$lib" ]; then
    gcc -shared -fPIC -o "$lib" stubs/serialfix.c -ldl
fi
sed -i "s|^comport=.*|comport=$link/handler|" "$(dirname "$exe")/TorleLio.settings"

mkdir -p "$link"
rm -f "$link/handler" "$link/standin" "$link/standin.log"
socat pty,raw,echo=0,link="$link/handler" pty,raw,echo=0,link="$link/standin" &
socat_pid=$!
standin_pid=""
trap 'kill $standin_pid $socat_pid 2>/dev/null || true' EXIT
for i in $(seq 50); do [ -e "$link/standin" ] && break; sleep 0.1; done

exec 3<&0
mono stubs/HandlerStandIn/bin/Debug/net48/HandlerStandIn.exe "$link/standin" --settings "$(dirname "$exe")/TorleLio.settings" "$@" <&3 > >(tee "$link/standin.log") &
standin_pid=$!
for i in $(seq 100); do grep -q listening "$link/standin.log" 2>/dev/null && break; sleep 0.1; done

cd "$(dirname "$exe")"
run=()
if [ -z "${DISPLAY:-}" ]; then run=(xvfb-run -a); fi
"${run[@]}" env MONO_IOMAP=all LANG=C LD_PRELOAD="$lib" mono TorleLio.exe
