#!/usr/bin/env bash
# Starts DORSANIA: builds it if it isn't built yet, brings PostgreSQL up and loads the database
# "dorsania" where they aren't yet (.ci/db), then runs it under Mono (under Xvfb when there is no
# display). Sign in with server localhost, database dorsania, user operador, password operador
# (or admin / admin for user administration).
cd "$(dirname "$0")"
export MONO_IOMAP=all FONTCONFIG_FILE=$PWD/.ci/fonts.conf
[ -f src/bin/Debug/DORSANIA.exe ] || dotnet build -nologo -v:q src/DORSANIA.vbproj || exit 1
if ! pg_isready -q -h 127.0.0.1 -p 5432 || [ -z "$(psql -h 127.0.0.1 -U postgres -Atqc "SELECT 1 FROM pg_database WHERE datname='dorsania'" postgres)" ]; then
  .ci/db dorsania || exit 1
fi
x=(); [ -z "${DISPLAY:-}" ] && x=(xvfb-run -a -s "-screen 0 1280x1024x24")
exec "${x[@]}" env LANG=es_GT.UTF-8 mono src/bin/Debug/DORSANIA.exe
