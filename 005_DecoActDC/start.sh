#!/usr/bin/env bash
# Starts DecoActDC under Mono (and Xvfb when there is no display). It builds the program if needed,
# makes its database from sql/decoactdc.sql beside the program, writes the registry values it
# reads into a Mono registry folder, serves ftp/ as the FTP stand-in's server tree, and starts
# MariaDB on 127.0.0.1 with the authorisation schema (sql/mysql.sql) when MariaDB is installed.
# Arguments go to the program: none opens the export window, any opens the update window.
set -euo pipefail
part="$(cd "$(dirname "$0")" && pwd)"
bin="$part/src/bin/Debug/net48"
[ -f "$bin/DecoActDC.exe" ] || dotnet build "$part/src/App.vbproj" -nologo -v q

[ -f "$bin/decoactdc.mdb" ] || sqlite3 "$bin/decoactdc.mdb" < "$part/sql/decoactdc.sql"
mkdir -p "$bin/registry/LocalMachine/software/decoactdc" "$bin/ftp"
[ -f "$bin/registry/LocalMachine/software/decoactdc/values.xml" ] ||
    printf '<values>\n<value name="Catalogos" type="string"></value>\n</values>\n' > "$bin/registry/LocalMachine/software/decoactdc/values.xml"

if command -v mariadb >/dev/null; then
    mariadb-admin ping >/dev/null 2>&1 || service mariadb start >/dev/null 2>&1 ||
        (mysqld_safe --bind-address=127.0.0.1 >/dev/null 2>&1 & sleep 5)
    mariadb -e "CREATE DATABASE IF NOT EXISTS decoactdc" && mariadb decoactdc < "$part/sql/mysql.sql"
fi

export MONO_IOMAP=all MONO_REGISTRY_PATH="$bin/registry" LORROLIO_FTP_ROOT="$bin/ftp"
cd "$bin"
if [ -n "${DISPLAY:-}" ]; then exec mono DecoActDC.exe "$@"; else exec xvfb-run -a mono DecoActDC.exe "$@"; fi
