#!/usr/bin/env bash
# Runs the command it is given with the stand-ins in place (see README):
# - a local CA and a certificate for the HTTPS hosts the program calls, made once in stubs/.state
#   and trusted for Mono with cert-sync;
# - the stand-in server (stubs/Server) on 127.0.0.1:$IXVONIA_PORT, which the program reaches
#   through http_proxy;
# - MONO_IOMAP=all, so that the program's "\" paths work; explorer.exe (stubs/bin) on PATH;
# - the Garmin device at /garmin (stubs/device) and MysteryTracker (stubs/MysteryTracker),
#   installed once.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
state=$here/.state
port=${IXVONIA_PORT:-8479}
mkdir -p "$state"
if [ ! -f "$state/server.pfx" ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=IxvoNia stand-in CA $(date +%s%N)" \
    -keyout "$state/ca.key" -out "$state/ca.crt" 2>/dev/null
  openssl req -newkey rsa:2048 -nodes -subj "/CN=www.geocaching.com" \
    -keyout "$state/server.key" -out "$state/server.csr" 2>/dev/null
  printf 'subjectAltName=DNS:www.geocaching.com,DNS:api.groundspeak.com\nextendedKeyUsage=serverAuth\n' > "$state/ext"
  openssl x509 -req -days 3650 -in "$state/server.csr" -CA "$state/ca.crt" -CAkey "$state/ca.key" \
    -CAcreateserial -extfile "$state/ext" -out "$state/server.crt" 2>/dev/null
  openssl pkcs12 -export -legacy -passout pass: -in "$state/server.crt" -inkey "$state/server.key" \
    -out "$state/server.pfx"
fi
cert-sync --quiet --user "$state/ca.crt"
for stub in Server MysteryTracker; do dotnet build "$here/$stub" -nologo -v q >> "$state/build.log"; done
# NuGet packages are fetched now, before http_proxy points every HTTP client at the stand-in.
dotnet restore "$here/../tests/IxvoNia.Tests" -v q >> "$state/build.log"
[ -d /garmin ] || { mkdir -p /garmin/GeocachePhotos /garmin/GGZ /garmin/GPX && cp "$here"/device/*.xml /garmin/; }
mono "$here/MysteryTracker/bin/Debug/net48/MysteryTracker.exe" /install
mono "$here/Server/bin/Debug/net48/Server.exe" "$port" "$here/data" "$state/server.pfx" > "$state/server.log" 2>&1 &
server=$!
trap 'kill $server' EXIT
until (echo > "/dev/tcp/127.0.0.1/$port") 2>/dev/null; do sleep 0.2; done
export http_proxy=http://127.0.0.1:$port MONO_IOMAP=all PATH=$here/bin:$PATH
"$@"
