#!/usr/bin/env bash
# Stand-in for the radio on its serial cable, around a command:
#   stubs/radio.sh [-m MODEL] [-s SERIAL] [-v VERSION] [-p ADDRESS:NAME]... [--] COMMAND...
# Opens a serial link (a socat pty pair; the program's end is $RADIO_PORT, by default
# /dev/ttyUSB9, so that it shows in the port list), builds modemlines.so and the stand-in
# RadioStandIn, starts the stand-in on the other end, runs COMMAND with the shim preloaded and
# RADIO_PORT exported, and stops what it started when COMMAND ends. COMMAND gets FONTCONFIG_FILE
# pointing at fonts.conf, which stands in for the Windows fonts that the forms name.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
model=DR-DPM60 serial=0001 version=0100 pairs=()
while [ $# -gt 0 ]; do
  case "$1" in
    -m) model=$2; shift 2 ;;
    -s) serial=$2; shift 2 ;;
    -v) version=$2; shift 2 ;;
    -p) pairs+=("$2"); shift 2 ;;
    --) shift; break ;;
    *) break ;;
  esac
done
export RADIO_PORT=${RADIO_PORT:-/dev/ttyUSB9}
export FONTCONFIG_FILE="$here/fonts.conf"
work=$(mktemp -d)
gcc -shared -fPIC -o "$work/modemlines.so" "$here/modemlines.c" -ldl
dotnet build "$here/RadioStandIn" -nologo -v q >/dev/null
socat pty,raw,echo=0,link="$RADIO_PORT" pty,raw,echo=0,link="$work/radio" &
pids=$!
trap 'kill $pids 2>/dev/null; rm -rf "$work" "$RADIO_PORT"' EXIT
for _ in $(seq 50); do [ -e "$RADIO_PORT" ] && [ -e "$work/radio" ] && break; sleep 0.1; done
LD_PRELOAD="$work/modemlines.so" mono "$here/RadioStandIn/bin/Debug/net48/RadioStandIn.exe" \
  "$work/radio" "$model" "$serial" "$version" "${pairs[@]}" &
pids="$pids $!"
echo "radio stand-in $model on $RADIO_PORT"
LD_PRELOAD="$work/modemlines.so" "$@"
