#!/bin/sh
# Starts CloudFiler (003) as its users do: mono with MONO_IOMAP=all under X (Xvfb is started when
# DISPLAY is unset), with the licence server stand-in (stubs/LicenceServer, which always refuses)
# on 127.0.0.1:18731, where CloudFiler.exe.config points AppSoap's licence service.
# Builds the two when their outputs are missing. Arguments go on to CloudFiler.exe.
ROOT=$(cd "$(dirname "$0")/.." && pwd)
BIN="$ROOT/003_CloudFiler/src/bin/Debug/net48"
LIC="$ROOT/stubs/LicenceServer/bin/Debug/net48/LicenceServer.exe"
[ -f "$BIN/CloudFiler.exe" ] || dotnet build "$ROOT/003_CloudFiler/src/CloudFiler.vbproj" || exit 1
[ -f "$LIC" ] || dotnet build "$ROOT/stubs/LicenceServer/LicenceServer.vbproj" || exit 1
mono "$LIC" 18731 >/dev/null & LICPID=$!
XPID=
if [ -z "$DISPLAY" ]; then
  N=99; while [ -e /tmp/.X$N-lock ]; do N=$((N+1)); done
  Xvfb :$N -screen 0 1280x1024x24 >/dev/null 2>&1 & XPID=$!
  export DISPLAY=:$N
  sleep 1
fi
trap 'kill $LICPID $XPID 2>/dev/null' EXIT INT TERM
cd "$BIN" && MONO_IOMAP=all mono CloudFiler.exe "$@"
