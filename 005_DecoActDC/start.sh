#!/usr/bin/env bash
# Starts DecoActDC under Mono (and Xvfb when there is no display). It builds the program if needed,
# makes its databases beside the program (decoactdc.mdb from sql/decoactdc.sql, decoact_lng.mdb
# from sql/idiomas.sql), makes its four folders under datos/ and writes them, the language and the
# authorised-catalogue value into a Mono registry folder, serves ftp/ as the FTP stand-in's server
# tree, and starts MariaDB on 127.0.0.1 with the authorisation schema (sql/mysql.sql) when MariaDB
# is installed.
# Arguments go to the program: none opens the export window, any opens the update window.
set -euo pipefail
part="$(cd "$(dirname "$0")" && pwd)"
bin="$part/src/bin/Debug/net48"
[ -f "$bin/DecoActDC.exe" ] || dotnet build "$part/src/App.vbproj" -nologo -v q

[ -f "$bin/decoactdc.mdb" ] || sqlite3 "$bin/decoactdc.mdb" < "$part/sql/decoactdc.sql"
[ -f "$bin/decoact_lng.mdb" ] || sqlite3 "$bin/decoact_lng.mdb" < "$part/sql/idiomas.sql"
datos="$bin/datos" reg="$bin/registry/LocalMachine/software/decoactdc"
mkdir -p "$datos/tmp" "$datos/decoact" "$datos/deco" "$datos/catalogos" "$reg/lotus" "$reg/sky" "$bin/ftp"
# HKLM\SOFTWARE\DecoActDC (Deco catalogues, authorised list, language), \Lotus and \Sky.
values() { printf '<values>\n'; printf '<value name="%s" type="string">%s</value>\n' "$@"; printf '</values>\n'; }
values RutaCatalogosDeco "$datos/deco" Catalogos "" Language es > "$reg/values.xml"
values RutaTmpDecoAct "$datos/tmp" RutaPathDecoAct "$datos/decoact" > "$reg/lotus/values.xml"
values RutaCatalogosSky "$datos/catalogos" > "$reg/sky/values.xml"

if command -v mariadb >/dev/null; then
    mariadb-admin ping >/dev/null 2>&1 || service mariadb start >/dev/null 2>&1 ||
        (mysqld_safe --bind-address=127.0.0.1 >/dev/null 2>&1 & sleep 5)
    mariadb -e "CREATE DATABASE IF NOT EXISTS decoactdc" && mariadb decoactdc < "$part/sql/mysql.sql"
fi

export MONO_IOMAP=all MONO_REGISTRY_PATH="$bin/registry" LORROLIO_FTP_ROOT="$bin/ftp"
cd "$bin"
if [ -n "${DISPLAY:-}" ]; then exec mono DecoActDC.exe "$@"; else exec xvfb-run -a mono DecoActDC.exe "$@"; fi
