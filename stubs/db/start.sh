#!/bin/bash
# Stand-in for the SQL Server the program was made for: starts PostgreSQL 15 on 127.0.0.1 at the port
# named in src/INI/clsCommDB.xml, creates the database and (re)loads db/schema.sql and stubs/db/seed.sql.
set -e
HERE=$(cd "$(dirname "$0")" && pwd)
ROOT=$(cd "$HERE/../.." && pwd)
INI="$ROOT/src/INI/clsCommDB.xml"
BIN=/usr/lib/postgresql/15/bin
DATA=/tmp/mt0525-pg
xml() { sed -n "s:.*<$1>\(.*\)</$1>.*:\1:p" "$INI"; }
PORT=$(xml XmlDB_PORT)
DB=$(xml XmlDB_NAME)
if [ "$(id -u)" = 0 ]; then PG="runuser -u postgres --"; else PG=""; fi
cd /tmp
if [ ! -f "$DATA/PG_VERSION" ]; then
    mkdir -p "$DATA"
    [ -n "$PG" ] && chown postgres: "$DATA"
    $PG "$BIN/initdb" -D "$DATA" -A trust -U postgres -E UTF8 --locale=C >/dev/null
fi
if ! $PG "$BIN/pg_ctl" -D "$DATA" status >/dev/null 2>&1; then
    $PG "$BIN/pg_ctl" -D "$DATA" -l "$DATA/server.log" -w -o "-p $PORT -h 127.0.0.1 -k $DATA" start >/dev/null
fi
PSQL="$PG env PGOPTIONS=--client-min-messages=warning $BIN/psql -h 127.0.0.1 -p $PORT -U postgres -v ON_ERROR_STOP=1 -q"
if [ -z "$($PSQL -d postgres -tAc "SELECT 1 FROM pg_database WHERE datname = '$DB'")" ]; then
    $PSQL -d postgres -c "CREATE DATABASE $DB"
fi
$PSQL -d "$DB" < "$ROOT/db/schema.sql"
$PSQL -d "$DB" < "$HERE/seed.sql"
echo "PostgreSQL ready: 127.0.0.1:$PORT database $DB"
