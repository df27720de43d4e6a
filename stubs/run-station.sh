#!/usr/bin/env bash
# Starts the station against the stand-ins of stubs/: the host replacement (127.0.0.1:14220, data
# in a copy of stubs/host-data under $VS_DIR), the printer stand-in (127.0.0.1:9100, labels to
# $VS_DIR/labels.txt) and the program, with the reader's field file $VS_RFID_FIELD
# (default $VS_DIR/field.txt). Settings come from stubs/station-settings.xml when the station has
# none yet; the sound files go where the program looks for them. Without a display it runs under
# Xvfb. The stand-ins stop when the program ends.
set -euo pipefail
here="$(cd "$(dirname "$0")/.." && pwd)"
export VS_DIR="${VS_DIR:-/tmp/visibility-station}"
export VS_RFID_FIELD="${VS_RFID_FIELD:-$VS_DIR/field.txt}"
export MONO_IOMAP=all
bin="$here/src/bin/Debug/net48"
[ -f "$bin/VisibilityStation.exe" ] || dotnet build "$here/src/App.vbproj"
mkdir -p "$VS_DIR" /var/lib/VisibilityStation
[ -d "$VS_DIR/host-data" ] || cp -r "$here/stubs/host-data" "$VS_DIR/host-data"
touch "$VS_RFID_FIELD"
[ -f /var/lib/VisibilityStation/VisibilityStation.config.xml ] || cp "$here/stubs/station-settings.xml" /var/lib/VisibilityStation/VisibilityStation.config.xml
sounds="/usr/share/Example Systems/cabineTRACK/app_data/VisibilityStation.Notes.log"
mkdir -p "$sounds" && cp "$here"/src/Resources/*.wav "$sounds/"
mono "$bin/Stubs.exe" host 14220 "$VS_DIR/host-data" & host=$!
mono "$bin/Stubs.exe" printer 9100 "$VS_DIR/labels.txt" & printer=$!
trap 'kill $host $printer 2>/dev/null || true' EXIT
sleep 1
if [ -n "${DISPLAY:-}" ]; then
  mono "$bin/VisibilityStation.exe" "$@"
else
  xvfb-run -a -s "-screen 0 1024x768x24" mono "$bin/VisibilityStation.exe" "$@"
fi
