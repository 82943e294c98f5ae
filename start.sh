#!/usr/bin/env bash
# Installs what is missing, starts PostgreSQL, loads the schema, builds, and serves the page at
# http://127.0.0.1:8080/LP_PendingProcedureSearch.aspx until stopped. Run as root.
set -e
cd "$(dirname "$0")"
root=$PWD
missing=""
for p in mono-devel mono-fastcgi-server4 nginx-light postgresql; do
    dpkg -s $p >/dev/null 2>&1 || missing="$missing $p"
done
if [ -n "$missing" ]; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y $missing
fi
service postgresql start
pg() { su postgres -c "psql -tAc \"$1\""; }
[ "$(pg "select 1 from pg_roles where rolname = 'labportal'")" = 1 ] || pg "create role labportal login password 'labportal'"
[ "$(pg "select 1 from pg_database where datname = 'labportal'")" = 1 ] || pg "create database labportal owner labportal"
PGPASSWORD=labportal psql -q -h 127.0.0.1 -U labportal -d labportal -f db/schema.sql
dotnet build src/App.vbproj
run=/tmp/lp-nginx
mkdir -p $run
cat > $run/nginx.conf <<CONF
daemon off;
pid $run/nginx.pid;
error_log $run/error.log;
events {}
http {
    access_log off;
    client_body_temp_path $run;
    fastcgi_temp_path $run;
    server {
        listen 127.0.0.1:8080;
        root $root/src;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
            fastcgi_pass 127.0.0.1:9000;
        }
    }
}
CONF
export MONO_IOMAP=all
fastcgi-mono-server4 /applications=/:$root/src/ /socket=tcp:127.0.0.1:9000 &
trap "kill $! 2>/dev/null" EXIT
nginx -c $run/nginx.conf
