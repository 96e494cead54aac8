#!/usr/bin/env bash
# Starts USBConverter as its users do: builds it and the stand-ins (stubs/), plugs in the sample
# devices, and runs the program under Mono from the folder that holds the exe and DefaultMode.xml.
# With no DISPLAY it makes an Xvfb display of its own, with a window manager and a system tray.
# The sample devices are unplugged when the program ends.
set -e
top=$(cd "$(dirname "$0")" && pwd)
bin=$top/src/bin/Release/net48
dotnet build "$top/src" -c Release -v q -nologo
dotnet build "$top/stubs/USBDriverSetup" -c Release -v q -nologo
. "$top/stubs/env.sh"
mkdir -p "$bin/Custom USB Driver"
cp "$top/stubs/USBDriverSetup/bin/Release/net48/USBDriverSetup.exe" "$bin/"
cp "$top/stubs/USBDriverSetup/bin/Release/net48/USBDriverSetup.exe" "$bin/Custom USB Driver/"

plugged=() helpers=()
cleanup() {
  rm -f "${plugged[@]}"
  rm -rf "$devices"
  [ ${#helpers[@]} -eq 0 ] || kill "${helpers[@]}" 2>/dev/null || true
}
trap cleanup EXIT
devices=$(mktemp -d "${TMPDIR:-/tmp}/usbconverter-devices.XXXXXX")
cp "$top"/stubs/devices/*.txt "$devices/"
n=0
for device in "$devices"/*.txt; do
  while [ -e /dev/ttyUSB$n ] || [ -L /dev/ttyUSB$n ]; do n=$((n + 1)); done
  ln -s "$device" /dev/ttyUSB$n
  plugged+=(/dev/ttyUSB$n)
  echo "plugged in /dev/ttyUSB$n -> $device"
done

if [ -z "${DISPLAY:-}" ]; then
  d=99
  while [ -e /tmp/.X11-unix/X$d ] || [ -e /tmp/.X$d-lock ]; do d=$((d + 1)); done
  Xvfb :$d -screen 0 1024x768x24 -nolisten tcp >/dev/null 2>&1 &
  helpers+=($!)
  export DISPLAY=:$d
  until xdotool getdisplaygeometry >/dev/null 2>&1; do sleep 0.2; done
  evilwm -fn fixed >/dev/null 2>&1 &
  helpers+=($!)
  trayer --edge top --align right --widthtype pixel --width 48 --height 24 >/dev/null 2>&1 &
  helpers+=($!)
  echo "display $DISPLAY"
fi

# Mono names another process after its executable, so the runtime runs as a copy named after the
# program: that is how a second start finds the first one (Process.GetProcessesByName).
runtime=$top/src/bin/USBConverter
mono=$(readlink -f "$(command -v mono)")
cmp -s "$mono" "$runtime" || cp "$mono" "$runtime"
cd "$bin"
MONO_HELP_VIEWER=dillo "$runtime" USBConverter.exe
