#!/bin/bash
# Builds the site and the sign-in stand-in, readies PostgreSQL, and serves the site on
# http://127.0.0.1:8080 through fastcgi-mono-server4 behind nginx, both in the background.
set -euo pipefail
root=$(cd "$(dirname "$0")" && pwd)
dotnet build "$root/src/App.vbproj"
dotnet build "$root/stubs/Stubs.vbproj"

pg_isready -q -h 127.0.0.1 || pg_ctlcluster $(pg_lsclusters -h | awk 'NR==1 { print $1, $2 }') start
sql() { runuser -u postgres -- psql -v ON_ERROR_STOP=1 -tAq "$@"; }
[ -n "$(sql -c "SELECT 1 FROM pg_roles WHERE rolname = 'doctorsearch'")" ] ||
    sql -c "CREATE ROLE doctorsearch LOGIN PASSWORD 'doctorsearch'"
if [ -z "$(sql -c "SELECT 1 FROM pg_database WHERE datname = 'doctorsearch'")" ]; then
    sql -c "CREATE DATABASE doctorsearch OWNER doctorsearch"
    PGPASSWORD=doctorsearch psql -h 127.0.0.1 -U doctorsearch -v ON_ERROR_STOP=1 -q doctorsearch -f "$root/src/App_Data/schema.sql"
fi

mkdir -p "$root/obj"
cat > "$root/obj/nginx.conf" <<CONF
pid $root/obj/nginx.pid;
error_log $root/obj/nginx.log;
events {}
http {
    access_log off;
    server {
        listen 127.0.0.1:8080;
        root $root/src;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_pass 127.0.0.1:9000;
        }
    }
}
CONF
pkill -f fastcgi-mono-server4 || true
nginx -c "$root/obj/nginx.conf" -s stop 2>/dev/null || true
sleep 1
nohup fastcgi-mono-server4 /applications=/:"$root/src/" /socket=tcp:127.0.0.1:9000 > "$root/obj/mono.log" 2>&1 < /dev/null &
nginx -c "$root/obj/nginx.conf"
for i in $(seq 60); do
    curl -sf -o /dev/null "http://127.0.0.1:8080/Login.aspx" && break
    sleep 1
done
echo "Open http://127.0.0.1:8080/Billing/DoctorSearch.aspx"
