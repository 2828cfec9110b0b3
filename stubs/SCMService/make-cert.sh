#!/bin/sh
# Stand-in set-up: makes the self-signed "Obdeno Secure Client Manager" certificate that the SCM
# service stand-in serves with (scm.crt, scm.key, scm.pfx with password "scm") in the folder given.
set -e
dir=${1:-.}
mkdir -p "$dir"
openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -keyout "$dir/scm.key" -out "$dir/scm.crt" \
  -subj "/O=Obdeno/CN=Obdeno Secure Client Manager" 2>/dev/null
openssl pkcs12 -export -in "$dir/scm.crt" -inkey "$dir/scm.key" -out "$dir/scm.pfx" -passout pass:scm \
  -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1
