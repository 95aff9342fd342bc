#!/bin/bash
# Builds and starts the sale report site on http://127.0.0.1:8085/report_sale_new.aspx (safe to run again).
set -e
cd "$(dirname "$0")"
missing=""
for package in mono-complete mono-fastcgi-server4 nginx-light mariadb-server; do
    dpkg -s $package > /dev/null 2>&1 || missing="$missing $package"
done
if [ -n "$missing" ]; then
    apt-get update -q
    DEBIAN_FRONTEND=noninteractive apt-get install -y -q $missing < /dev/null
fi

mysqladmin ping > /dev/null 2>&1 || service mariadb start
mysql -e "CREATE DATABASE IF NOT EXISTS pos; CREATE USER IF NOT EXISTS 'pos'@'localhost' IDENTIFIED BY 'pos'; GRANT ALL ON pos.* TO 'pos'@'localhost';"
mysql pos < db/schema.sql

dotnet build src/App.vbproj -nologo -v q

mkdir -p run
[ -f /run/sale-report-nginx.pid ] && nginx -p "$PWD/run/" -c "$PWD/nginx.conf" -s stop 2> /dev/null || true
pkill -f fastcgi-mono-server4 || true
sleep 1
nohup fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:9085 > run/fastcgi.log 2>&1 < /dev/null &
nginx -p "$PWD/run/" -c "$PWD/nginx.conf"
for i in $(seq 90); do
    if curl -sf -o /dev/null http://127.0.0.1:8085/report_sale_new.aspx; then
        echo "The site answers at http://127.0.0.1:8085/report_sale_new.aspx"
        exit 0
    fi
    sleep 2
done
echo "The site did not answer; see run/fastcgi.log"
exit 1
