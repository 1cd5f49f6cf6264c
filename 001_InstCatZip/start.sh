#!/usr/bin/env bash
# Starts InstCatZip under Mono (and Xvfb when there is no display). Mono keeps the registry as
# files under MONO_REGISTRY_PATH: this writes there the values the program reads, lays out its
# folders in a data folder (the program is copied beside dls_cd, the catalogue CD folder, as the
# program expects) and runs it.
# Usage: 001_InstCatZip/start.sh [data folder, default /tmp/instcatzip]
set -euo pipefail
part=$(cd "$(dirname "$0")" && pwd)
data=${1:-/tmp/instcatzip}
mkdir -p "$data/dls_cd" "$data/datos" "$data/dls" "$data/deco" && data=$(cd "$data" && pwd)
dotnet build "$part/src/App.vbproj" -nologo -v q
rm -rf "$data/programa" && cp -r "$part/src/bin/Debug/net48" "$data/programa"
# A small catalogue: an empty catalogue database (the code shows none of its tables).
[ -e "$data/dls_cd/ABC_123_cat.dls" ] || : > "$data/dls_cd/ABC_123_cat.dls"
export MONO_REGISTRY_PATH="$data/registry" MONO_IOMAP=all
reg() { # key, value name, value: under the names the code itself reads
  mkdir -p "$MONO_REGISTRY_PATH/LocalMachine/$1"
  printf '<values>\n<value name="%s"\ntype="string">%s</value>\n</values>\n' "$2" "$3" > "$MONO_REGISTRY_PATH/LocalMachine/$1/values.xml"
}
reg 1644473048 1644472993 "$data/datos"   # data folder
reg 1644473009 1644473011 "$data/deco"    # Deco catalogue folder
reg 1644472964 1644472930 "$data/dls"     # DLS catalogue folder
cd "$data/programa"
if [ -n "${DISPLAY:-}" ]; then exec mono InstCatZip.exe; else exec xvfb-run -a mono InstCatZip.exe; fi
