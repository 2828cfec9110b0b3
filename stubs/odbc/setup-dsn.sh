#!/bin/sh
# Stands in for the installer that sets up the client-list ODBC system DSN: registers DSN $1
# (default CloudFilerClients) on unixODBC's SQLite3 driver (libsqliteodbc), pointing at the
# SQLite database $2 (default /var/lib/cloudfiler/clients.db), made anew from clients.sql.
# Needs root (it writes /etc/odbc.ini). Usage: stubs/odbc/setup-dsn.sh [DSN] [database file]
set -e
DSN=${1:-CloudFilerClients}
DB=$(realpath -m "${2:-/var/lib/cloudfiler/clients.db}")
mkdir -p "$(dirname "$DB")"
rm -f "$DB"
odbcinst -q -d -n SQLite3 >/dev/null 2>&1 || odbcinst -i -d -f /usr/share/sqliteodbc/unixodbc.ini
odbcinst -u -s -l -n "$DSN" >/dev/null 2>&1 || true
printf '[%s]\nDescription=CloudFiler sample client list\nDriver=SQLite3\nDatabase=%s\n' "$DSN" "$DB" > /tmp/dsn.$$.ini
odbcinst -i -s -l -f /tmp/dsn.$$.ini
rm -f /tmp/dsn.$$.ini
grep -v '^--' "$(dirname "$0")/clients.sql" | isql -b "$DSN" >/dev/null
echo "DSN $DSN -> $DB"
