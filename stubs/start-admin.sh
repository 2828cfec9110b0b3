#!/bin/sh
# Starts Cloud Filer Admin (005) as its users do: mono with MONO_IOMAP=all under X (Xvfb is started
# when DISPLAY is unset). The sample client-list DSN (stubs/odbc/setup-dsn.sh) is set up when
# missing. Builds the Admin when its output is missing. Arguments (-a, -l) go on to the program.
ROOT=$(cd "$(dirname "$0")/.." && pwd)
BIN="$ROOT/005_CloudFilerAdmin/src/bin/Debug/net48"
[ -f "$BIN/Cloud Filer Admin.exe" ] || dotnet build "$ROOT/005_CloudFilerAdmin/src/CloudFilerAdmin.vbproj" || exit 1
odbcinst -q -s -n CloudFilerClients >/dev/null 2>&1 || sh "$ROOT/stubs/odbc/setup-dsn.sh" || exit 1
XPID=
if [ -z "$DISPLAY" ]; then
  N=99; while [ -e /tmp/.X$N-lock ]; do N=$((N+1)); done
  Xvfb :$N -screen 0 1280x1024x24 >/dev/null 2>&1 & XPID=$!
  export DISPLAY=:$N
  sleep 1
fi
trap 'kill $XPID 2>/dev/null' EXIT INT TERM
cd "$BIN" && MONO_IOMAP=all mono "Cloud Filer Admin.exe" "$@"
