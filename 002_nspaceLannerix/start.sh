#!/bin/bash
# Starts LanneRix (part 002) under Mono, in Xvfb when no display is set. Writes the registry values
# DL_General.getDatosClavesRegLanneRix/getDatosClavesRegDeco read into a Mono registry folder
# (MONO_REGISTRY_PATH) and creates the SQLite databases from db/*.sql where those values send the
# program, when they are missing. Arguments go to the program (a DBF path opens the quote window).
set -e
HERE="$(cd "$(dirname "$0")" && pwd)"
DATA="${LANNERIX_DATA:-$HOME/.lannerix}"
EXE="$HERE/src/bin/Debug/net48/Lannerix.exe"
[ -f "$EXE" ] || dotnet build "$HERE/src/App.vbproj" -v q -nologo >/dev/null

# mscorlib's COM creation (JRO compaction) finds the ole32 stand-in (stubs/Native/ole32.c) beside the program.
export MONO_IOMAP=all MONO_REGISTRY_PATH="$DATA/registry" LD_LIBRARY_PATH="$(dirname "$EXE")${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}"
mkdir -p "$DATA/programa/1005" "$DATA/datos" "$DATA/tmp" "$DATA/catalogos" "$DATA/deco/usuario" "$DATA/deco/trabajo"

# HKLM\Software\LorraTro\LanneRix: installdir, data folder ("1000"), temporary folder ("1025");
# ...\Catalogos: the catalogue folder ("1004"), DECO's user and work folders ("1037", "1038"). Value names as the code has them.
reg() { local dir="$MONO_REGISTRY_PATH/LocalMachine/$1"; shift; mkdir -p "$dir"
  { echo "<values>"; while [ $# -gt 1 ]; do echo "<value name=\"$1\" type=\"string\">$2</value>"; shift 2; done; echo "</values>"; } > "$dir/values.xml"; }
reg software/lorratro/lannerix installdir "$DATA/programa/" 1000 "$DATA/datos/" 1025 "$DATA/tmp/"
reg software/lorratro/lannerix/catalogos 1004 "$DATA/catalogos/" 1037 "$DATA/deco/usuario/" 1038 "$DATA/deco/trabajo/"

# The program appends its own suffixes to these folders ("1005" to the install folder, "1026" to the
# data folder, "1032" to the catalogue folder): the databases are made at the paths it then opens.
# The main database: every area's db/*.sql, then lannerix.sql, then the example rows of ejemplo.sql.
mk() { local db="$1"; shift; [ -f "$db" ] && return; for f in "$@"; do sqlite3 "$db" < "$HERE/db/$f"; done; }
MAIN=$(cd "$HERE/db" && ls *.sql | grep -vxE 'lannerix.sql|idiomas.sql|catalogo.sql|ejemplo.sql')
mk "$DATA/datos/1026" $MAIN lannerix.sql ejemplo.sql
mk "$DATA/programa/1005/LanneRix.mdb" $MAIN lannerix.sql ejemplo.sql
mk "$DATA/programa/1005/Idiomas.mdb" idiomas.sql
mk "$DATA/catalogos/1032PRUEBA.mdb" catalogo.sql

cd "$(dirname "$EXE")"
if [ -n "$DISPLAY" ]; then exec mono Lannerix.exe "$@"; else exec xvfb-run -a mono Lannerix.exe "$@"; fi
