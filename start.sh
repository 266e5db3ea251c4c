#!/usr/bin/env bash
# Builds the site and serves it at http://127.0.0.1:8080/PendingExportLC.aspx
set -e
cd "$(dirname "$0")"
dotnet build src/App.vbproj
mysqladmin ping >/dev/null 2>&1 || service mariadb start
mysql < src/App_Data/HelpDesk.sql
fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:9000 > /tmp/helpdesk-fastcgi.log 2>&1 &
nginx -c "$PWD/nginx.conf" &
for i in $(seq 90); do
    curl -sf http://127.0.0.1:8080/PendingExportLC.aspx > /dev/null && exit 0
    sleep 2
done
echo "The page did not answer; see /tmp/helpdesk-fastcgi.log" >&2
exit 1
