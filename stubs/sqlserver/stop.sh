#!/usr/bin/env bash
# Stand-in for Microsoft SQL Server: stops the TDS server and its PostgreSQL cluster.
SQLSTUB_DATA="${SQLSTUB_DATA:-/tmp/sqlstub-data}"
if [ -f "$SQLSTUB_DATA/tds.pid" ]; then kill "$(cat "$SQLSTUB_DATA/tds.pid")" 2>/dev/null; rm -f "$SQLSTUB_DATA/tds.pid"; fi
if [ -f "$SQLSTUB_DATA/pg/PG_VERSION" ]; then
  if [ "$(id -u)" = 0 ]; then runuser -u postgres -- /usr/lib/postgresql/15/bin/pg_ctl -D "$SQLSTUB_DATA/pg" -m fast stop >/dev/null 2>&1
  else /usr/lib/postgresql/15/bin/pg_ctl -D "$SQLSTUB_DATA/pg" -m fast stop >/dev/null 2>&1; fi
fi
exit 0
