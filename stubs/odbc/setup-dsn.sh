#!/bin/sh
# Stands in for the installer that sets up the client-list ODBC system DSN: builds the SQL Server
# ODBC driver stand-in (sqlsrv32.c, on the SQLite3 ODBC driver libsqliteodbc) into /usr/local/lib/odbc,
# registers it with unixODBC as "SQL Server", and registers system DSN $1 (default CloudFilerClients)
# on it, pointing at the SQLite database $2 (default /var/lib/cloudfiler/clients.db) made anew from
# clients.sql. Needs root (writes /etc/odbcinst.ini, /etc/odbc.ini), gcc, unixodbc, odbcinst, libsqliteodbc.
# Usage: stubs/odbc/setup-dsn.sh [DSN] [database file]
set -e
HERE=$(dirname "$(realpath "$0")")
DSN=${1:-CloudFilerClients}
DB=$(realpath -m "${2:-/var/lib/cloudfiler/clients.db}")
SQLITEODBC=/usr/lib/$(gcc -print-multiarch)/odbc/libsqlite3odbc.so
mkdir -p /usr/local/lib/odbc "$(dirname "$DB")"
gcc -shared -fPIC -O2 -DSQLITE_ODBC="\"$SQLITEODBC\"" -o /usr/local/lib/odbc/libsqlsrv32.so "$HERE/sqlsrv32.c" \
    -Wl,--no-as-needed "$SQLITEODBC" -Wl,-rpath,"$(dirname "$SQLITEODBC")" -ldl
T=$(mktemp)
printf '[SQL Server]\nDescription=SQL Server ODBC driver stand-in on SQLite\nDriver=/usr/local/lib/odbc/libsqlsrv32.so\n' > "$T"
odbcinst -i -d -f "$T" >/dev/null
odbcinst -u -s -l -n "$DSN" >/dev/null 2>&1 || true
printf '[%s]\nDescription=CloudFiler sample client list\nDriver=SQL Server\nDatabase=%s\n' "$DSN" "$DB" > "$T"
odbcinst -i -s -l -f "$T"
rm -f "$T" "$DB"
grep -v '^--' "$HERE/clients.sql" | isql -b "$DSN" >/dev/null
echo "DSN $DSN -> $DB"
