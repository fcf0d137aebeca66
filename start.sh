#!/usr/bin/env bash
# Starts the program with the stand-in unit from stubs/: the unit (TCP 127.0.0.1:10001 and its home
# page on 127.0.0.1:80), the USB serial bridge (socat: pseudo-terminal /tmp/ttyCOM0 <-> the unit,
# registered in Mono's HKLM SERIALCOMM map) and monitEM.exe, under Xvfb when there is no display.
# Options go to the stand-in unit (see README); --no-usb leaves the bridge out, --no-unit the unit.
set -u
top=$(cd "$(dirname "$0")" && pwd)
[ -f "$top/src/bin/Release/net48/monitEM.exe" ] || "$top/build.sh" || exit 1
usb=1; unit=1; port=10001; prev=; args=()
for a in "$@"; do
  case "$a" in --no-usb) usb=0 ;; --no-unit) unit=0 ;; *) args+=("$a") ;; esac
  [ "$prev" = --port ] && port=$a; prev=$a
done
pids=()
trap 'kill "${pids[@]}" 2>/dev/null' EXIT
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 & pids+=($!)
  export DISPLAY=:99; sleep 1
fi
if [ $unit = 1 ]; then
  [ $usb = 1 ] && args+=(--register /tmp/ttyCOM0)
  mono "$top/stubs/unit/bin/Release/net48/MonitEMUnit.exe" "${args[@]}" & pids+=($!)
  sleep 1
  if [ $usb = 1 ]; then
    # A new bridge each time the program closes the port (as after a restart of the unit).
    ( trap 'kill $(jobs -p) 2>/dev/null; exit' TERM
      while :; do socat pty,link=/tmp/ttyCOM0,raw,echo=0,wait-slave tcp:127.0.0.1:$port & wait $!; sleep 0.2; done ) & pids+=($!)
  fi
fi
cd "$top/src/bin/Release/net48" && MONO_IOMAP=all LD_PRELOAD="$top/stubs/ptyshim/ptyshim.so" mono --debug monitEM.exe
