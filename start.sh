#!/usr/bin/env bash
# Installs what is missing, builds and starts the site.
set -e
cd "$(dirname "$0")"
p="mono-fastcgi-server4 nginx-light libjs-jquery llvm-14"
dpkg -s $p >/dev/null 2>&1 || { apt-get update; DEBIAN_FRONTEND=noninteractive apt-get install -y $p; }
dotnet build src/App.vbproj
mkdir -p run
fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:9000 /logfile="$PWD/run/fastcgi.log" >run/mono.out 2>&1 &
echo $! >run/mono.pid
nginx -p "$PWD" -c nginx.conf
for i in $(seq 60); do curl -sf -o /dev/null http://127.0.0.1:8080/Pharmacy/PharmacyHome.aspx && exit 0; sleep 2; done
echo "The site did not answer; see run/" >&2; exit 1
