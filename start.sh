#!/usr/bin/env bash
# Starts MariaDB with the schema and sample rows, builds the page and serves it on localhost:8080.
set -euo pipefail
cd "$(dirname "$0")"
service mariadb start > /dev/null
mariadb < db/schema.sql
dotnet build src/App.vbproj -nologo -v q
nginx -p "$PWD/" -c host/nginx.conf -s stop 2> /dev/null || true
pkill -f fastcgi-mono-server4 || true
nohup fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:9081 > /tmp/product-not-active-fastcgi.log 2>&1 &
nginx -p "$PWD/" -c host/nginx.conf
url=http://localhost:8080/ProductNotActive.aspx
for i in $(seq 60); do curl -sf -o /dev/null "$url" && break; sleep 1; done
echo "Open $url"
