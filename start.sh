#!/usr/bin/env bash
# Start: a socat pseudo-terminal pair, the control unit stand-in (stubs/UnitStandIn) on one end and
# SeldeZa.exe on the other; the pair and the stand-in stop when the program exits.
# Environment: UNIT_SYSTEM (system code, 5), UNIT_RECORDS (records .dat, stubs/KE-4XG_Sample.dat),
# UNIT_NODE (connected node, 0), UNIT_DELAY (ms before each log frame, 0), LINE_DIR (/tmp/seldeza-line).
set -u
cd "$(dirname "$0")"
bin=$PWD/src/bin/Debug/net48
unit=$PWD/stubs/UnitStandIn/bin/Debug/net48/UnitStandIn.exe
if [ ! -f "$bin/SeldeZa.exe" ] || [ ! -f "$unit" ]; then
  echo "Build first: dotnet build src/SeldeZa.vbproj && dotnet build stubs/UnitStandIn/UnitStandIn.vbproj" >&2
  exit 1
fi
cfg=/etc/mono/assemblies/System/System.config
[ -f $cfg ] || { mkdir -p ${cfg%/*} && cp stubs/System.config $cfg; } || echo "Could not install $cfg (needs root)" >&2
dir=${LINE_DIR:-/tmp/seldeza-line}
mkdir -p "$dir" && rm -f "$dir/ttyUnit" "$dir/ttyProgram" "$dir/unit.state"
socat pty,link="$dir/ttyUnit",raw,echo=0 pty,link="$dir/ttyProgram",raw,echo=0 &
socat_pid=$!
trap 'kill ${unit_pid:-} $socat_pid 2>/dev/null' EXIT
for i in $(seq 50); do [ -e "$dir/ttyUnit" ] && [ -e "$dir/ttyProgram" ] && break; sleep 0.1; done
mono "$unit" -port "$dir/ttyUnit" -system "${UNIT_SYSTEM:-5}" -records "${UNIT_RECORDS:-stubs/KE-4XG_Sample.dat}" \
  -node "${UNIT_NODE:-0}" -delay "${UNIT_DELAY:-0}" -state "$dir/unit.state" &
unit_pid=$!
for i in $(seq 100); do [ -e "$dir/unit.state" ] && break; sleep 0.1; done
# An empty Port in the INI beside the exe gets the program's end of the pair.
sed -i "/^\[Communication Settings\]/,/^\[/ s|^Port=\(\r\?\)$|Port=$dir/ttyProgram\1|" "$bin/DALTEVANLogTool.ini"
cd "$bin"
if [ -n "${DISPLAY:-}" ]; then
  MONO_IOMAP=all mono SeldeZa.exe
else
  xvfb-run -a -s "-screen 0 1280x1024x24" env MONO_IOMAP=all mono SeldeZa.exe
fi
