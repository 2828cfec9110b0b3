#!/bin/sh
# Stands in for the VALNEVIK DM client installer on this machine: the HKLM value
# SOFTWARE\VALNEVIK\Central DeployFolder in Mono's registry (machine store $MONO_REGISTRY_PATH, default
# /etc/mono/registry; Mono keeps key names in lower case), lookup.xml in that folder whose
# /Params/ConnectionString points at the SQL Server stand-in on 127.0.0.1:PORT, the DM file store
# folder of the sample database (dm.sql) with its documents, and the DM client's saved login
# (HKCU ...\CentralConnection\Login User, in ~/.mono/registry). Needs root for /etc and /var/lib.
# Usage: stubs/SqlServer/dm-install.sh [PORT=14330] [DeployFolder=/var/lib/valnevik/central] [login user=jsmith]
set -e
PORT=${1:-14330}; DEPLOY=${2:-/var/lib/valnevik/central}; DMUSER=${3:-jsmith}
value() { mkdir -p "$1"; printf '<values>\n<value name="%s" type="string">%s</value>\n</values>\n' "$2" "$3" > "$1/values.xml"; }
value "${MONO_REGISTRY_PATH:-/etc/mono/registry}/LocalMachine/software/valnevik/central" DeployFolder "$DEPLOY"
value "$HOME/.mono/registry/CurrentUser/software/vb and vba program settings/centralconnection/login" User "$DMUSER"
mkdir -p "$DEPLOY"
cat > "$DEPLOY/lookup.xml" <<XML
<?xml version="1.0" encoding="utf-8"?>
<Params>
  <ConnectionString String_Value="Data Source=127.0.0.1,$PORT;Database=VPMSER;User ID=sa;Password=sa">VPMSER</ConnectionString>
</Params>
XML
FS=/var/lib/valnevik/dmfs_vpmser
mkdir -p "$FS/A001" "$FS/B002"
for f in engagement return notes memo draft; do echo "Alder and Sons: $f" > "$FS/A001/$f.txt"; done
echo "Birch Holdings: invoice" > "$FS/B002/invoice"
echo "DeployFolder $DEPLOY, lookup.xml -> 127.0.0.1,$PORT, file store $FS"
