#!/bin/bash
# Builds the site and starts PostgreSQL, the SMTP server, the FastCGI server and nginx; can be run again while they run.
set -e
cd "$(dirname "$0")"
root=$(pwd)
mkdir -p var

dotnet build src/App.vbproj -nologo -v quiet

service postgresql start >/dev/null
as_postgres() { runuser -u postgres -- psql -qtAc "$1"; }
[ "$(as_postgres "SELECT 1 FROM pg_roles WHERE rolname = 'sendmx'")" = 1 ] || as_postgres "CREATE ROLE sendmx LOGIN PASSWORD 'sendmx'"
[ "$(as_postgres "SELECT 1 FROM pg_database WHERE datname = 'sendmx'")" = 1 ] || as_postgres "CREATE DATABASE sendmx OWNER sendmx"
PGPASSWORD=sendmx PGOPTIONS=--client-min-messages=warning psql -q -h 127.0.0.1 -U sendmx -d sendmx -f src/App_Data/esquema.sql

pgrep -f "aiosmtpd -n -l 127.0.0.1:2525" >/dev/null ||
    setsid aiosmtpd -n -l 127.0.0.1:2525 -c aiosmtpd.handlers.Mailbox "$root/var/correo" >var/smtp.log 2>&1 </dev/null &
pgrep -f "fastcgi-mono-server4.exe /applications" >/dev/null ||
    setsid fastcgi-mono-server4 /applications=/:"$root/src" /socket=tcp:127.0.0.1:9000 >var/fastcgi.log 2>&1 </dev/null &
[ -f var/nginx.pid ] && kill -0 "$(cat var/nginx.pid)" 2>/dev/null || nginx -p "$root" -c nginx.conf

for i in $(seq 60); do
    case $(curl -so /dev/null -w '%{http_code}' http://127.0.0.1:8080/) in 000|502) ;; *) [ -d var/correo/new ] && break ;; esac
    sleep 1
done
echo "http://127.0.0.1:8080/sendmx.aspx"
