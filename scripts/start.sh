#!/usr/bin/env bash
# Starts the site on 127.0.0.1:$PORT (default 8080): PostgreSQL with the schema, the build, fastcgi-mono-server4
# behind nginx. Run again, it restarts the site.
set -euo pipefail
cd "$(dirname "$0")/.."
root=$PWD
PORT=${PORT:-8080}
FASTCGI_PORT=${FASTCGI_PORT:-9000}
bash scripts/install.sh

pg_ctlcluster 15 main start >/dev/null 2>&1 || pg_ctlcluster 15 main status >/dev/null 2>&1
psql_admin() { su postgres -c "psql -qtA -c \"$1\""; }
[ "$(psql_admin "select 1 from pg_roles where rolname = 'his'")" = 1 ] || psql_admin "create role his login password 'his'"
[ "$(psql_admin "select 1 from pg_database where datname = 'his'")" = 1 ] || psql_admin "create database his owner his"
PGPASSWORD=his PGOPTIONS="-c client_min_messages=warning" psql -q -h 127.0.0.1 -U his -d his -v ON_ERROR_STOP=1 -f src/App_Data/schema.sql

dotnet build src/App.vbproj -nologo -v q

mkdir -p .run/tmp
for pidfile in .run/fastcgi.pid .run/nginx.pid; do
    [ -f $pidfile ] && kill "$(cat $pidfile)" 2>/dev/null || true
done
sleep 1
cat > .run/nginx.conf <<CONF
worker_processes 1;
pid $root/.run/nginx.pid;
error_log $root/.run/nginx-error.log;
events { }
http {
    access_log off;
    client_body_temp_path $root/.run/tmp/body;
    fastcgi_temp_path $root/.run/tmp/fastcgi;
    proxy_temp_path $root/.run/tmp/proxy;
    uwsgi_temp_path $root/.run/tmp/uwsgi;
    scgi_temp_path $root/.run/tmp/scgi;
    server {
        listen 127.0.0.1:$PORT;
        root $root/src;
        location / {
            fastcgi_pass 127.0.0.1:$FASTCGI_PORT;
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
        }
    }
}
CONF
nohup fastcgi-mono-server4 /applications=/:"$root/src" /socket=tcp:127.0.0.1:$FASTCGI_PORT > .run/fastcgi.log 2>&1 &
echo $! > .run/fastcgi.pid
nginx -c "$root/.run/nginx.conf"
for _ in $(seq 60); do
    curl -sf -o /dev/null "http://127.0.0.1:$PORT/Login.aspx" && break
    sleep 1
done
echo "Site running: open http://127.0.0.1:$PORT/Billing/BillingSearch.aspx"
