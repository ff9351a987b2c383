#!/usr/bin/env bash
# Stand-in for Microsoft SQL Server: starts PostgreSQL 15 and the TDS server (idempotent).
set -euo pipefail
DIR="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
export SQLSTUB_PORT="${SQLSTUB_PORT:-14330}" SQLSTUB_LOGIN="${SQLSTUB_LOGIN:-sa}" SQLSTUB_PASSWORD="${SQLSTUB_PASSWORD:-Stub#Haslo1}"
export SQLSTUB_DATA="${SQLSTUB_DATA:-/tmp/sqlstub-data}" SQLSTUB_PGPORT="${SQLSTUB_PGPORT:-54329}" SQLSTUB_DIR="$DIR"
PGBIN=/usr/lib/postgresql/15/bin
PG="$SQLSTUB_DATA/pg" SOCK="$SQLSTUB_DATA/sock"
as_pg() { if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$@"; else "$@"; fi; }
port_open() { (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }

mkdir -p "$SQLSTUB_DATA" "$SOCK"
[ "$(id -u)" = 0 ] && chown postgres "$SQLSTUB_DATA" "$SOCK"
if [ ! -f "$PG/PG_VERSION" ]; then
  mkdir -p "$PG"; [ "$(id -u)" = 0 ] && chown postgres "$PG"
  as_pg "$PGBIN/initdb" -D "$PG" -U postgres --auth=trust -E UTF8 --locale=C.UTF-8 >"$SQLSTUB_DATA/initdb.log" 2>&1
fi
if ! as_pg "$PGBIN/pg_ctl" -D "$PG" status >/dev/null 2>&1; then
  as_pg "$PGBIN/pg_ctl" -D "$PG" -w -t 60 -l "$SQLSTUB_DATA/pg.log" \
    -o "-c listen_addresses=127.0.0.1 -p $SQLSTUB_PGPORT -k $SOCK -c fsync=off -c max_connections=200" start >/dev/null
fi
PSQL=(psql -h 127.0.0.1 -p "$SQLSTUB_PGPORT" -U postgres -v ON_ERROR_STOP=1 -q)
if [ "${SQLSTUB_RESET:-0}" = 1 ]; then  # fresh demo databases: drop everything and restart the TDS server
  [ -f "$SQLSTUB_DATA/tds.pid" ] && kill "$(cat "$SQLSTUB_DATA/tds.pid")" 2>/dev/null && sleep 0.5; rm -f "$SQLSTUB_DATA/tds.pid"
  "${PSQL[@]}" -d postgres -c "DROP DATABASE IF EXISTS sqlstub WITH (FORCE)"
fi
if [ -z "$("${PSQL[@]}" -d postgres -tAc "SELECT 1 FROM pg_database WHERE datname='sqlstub'")" ]; then
  "${PSQL[@]}" -d postgres -c "CREATE DATABASE sqlstub"
  if ! { echo "\\i $DIR/compat.sql"; echo "\\i $DIR/master.sql"
         for s in gt_firma gt_wzor; do
           echo "CREATE SCHEMA $s; SET search_path TO $s, compat; \\set schema $s"; echo "\\i $DIR/company.sql"
           echo "\\i $DIR/$([ $s = gt_firma ] && echo firma_data.sql || echo wzor_data.sql)"
         done; } | "${PSQL[@]}" -d sqlstub >"$SQLSTUB_DATA/schema.log" 2>&1; then
    cat "$SQLSTUB_DATA/schema.log" >&2; "${PSQL[@]}" -d postgres -c "DROP DATABASE sqlstub"; exit 1
  fi
fi
if [ -f "$SQLSTUB_DATA/tds.pid" ] && kill -0 "$(cat "$SQLSTUB_DATA/tds.pid")" 2>/dev/null && port_open "$SQLSTUB_PORT"; then exit 0; fi
dotnet build "$DIR/SqlServerStub.vbproj" -c Release -v q -nologo -o "$SQLSTUB_DATA/bin" >"$SQLSTUB_DATA/build.log" 2>&1 || { cat "$SQLSTUB_DATA/build.log" >&2; exit 1; }
setsid nohup dotnet "$SQLSTUB_DATA/bin/SqlServerStub.dll" >"$SQLSTUB_DATA/tds.log" 2>&1 &
echo $! >"$SQLSTUB_DATA/tds.pid"
for _ in $(seq 120); do port_open "$SQLSTUB_PORT" && exit 0; sleep 0.5; done
echo "SQL Server stand-in did not start; see $SQLSTUB_DATA/tds.log" >&2; cat "$SQLSTUB_DATA/tds.log" >&2; exit 1
