#!/usr/bin/env bash
# Builds the site, starts MariaDB, loads db/schema.sql and serves the page at
# http://127.0.0.1:8080/LinkBuzzeBeeShopSetting.aspx until stopped; with a command given, runs it instead.
set -e
cd "$(dirname "$0")"
dotnet build src/App.vbproj
service mariadb start
mysql < db/schema.sql
fastcgi-mono-server4 /applications=/:"$PWD/src/" /socket=tcp:127.0.0.1:9000 &
trap "kill $!; nginx -p '$PWD' -c nginx.conf -s stop" EXIT
nginx -p "$PWD" -c nginx.conf
for i in $(seq 120); do curl -sfo /dev/null http://127.0.0.1:8080/LinkBuzzeBeeShopSetting.aspx && break; sleep 1; done
if [ $# -gt 0 ]; then "$@"; else wait; fi
