#!/usr/bin/env bash
# Builds the site, starts MariaDB with the portal database, and serves the portal on 127.0.0.1
# (fastcgi-mono-server4 behind nginx). `bash start.sh stop` stops the site it started.
set -euo pipefail
root=$(cd "$(dirname "$0")" && pwd)
run="$root/.run"
port=${PORT:-8088}
fcgi_port=${FCGI_PORT:-9088}

stop() {
    for name in nginx fastcgi; do
        if [ -f "$run/$name.pid" ]; then kill "$(cat "$run/$name.pid")" 2>/dev/null || true; rm -f "$run/$name.pid"; fi
    done
}
if [ "${1:-}" = stop ]; then stop; exit 0; fi
stop
mkdir -p "$run/tmp"

dotnet build "$root/stubs/Stubs.vbproj" -nologo -v q
dotnet build "$root/src/App.vbproj" -nologo -v q
pgrep -x mariadbd > /dev/null || service mariadb start > /dev/null
mysql -e 'USE patientportal' 2> /dev/null || { mysql < "$root/db/schema.sql"; mysql < "$root/db/data.sql"; }

cat > "$run/nginx.conf" <<CONF
worker_processes 1;
pid $run/nginx.pid;
error_log $run/nginx-error.log;
events { worker_connections 64; }
http {
    access_log off;
    client_body_buffer_size 1m;
    fastcgi_max_temp_file_size 0;
    client_body_temp_path $run/tmp/body;
    fastcgi_temp_path $run/tmp/fastcgi;
    proxy_temp_path $run/tmp/proxy;
    uwsgi_temp_path $run/tmp/uwsgi;
    scgi_temp_path $run/tmp/scgi;
    server {
        listen 127.0.0.1:$port;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME $root/src\$fastcgi_script_name;
            fastcgi_pass 127.0.0.1:$fcgi_port;
        }
    }
}
CONF
setsid fastcgi-mono-server4 "/applications=/:$root/src/" "/socket=tcp:127.0.0.1:$fcgi_port" \
    > "$run/fastcgi.log" 2>&1 < /dev/null &
echo $! > "$run/fastcgi.pid"
nginx -c "$run/nginx.conf" -p "$run"
for _ in $(seq 60); do curl -sf -o /dev/null "http://127.0.0.1:$port/PP/Login.aspx" && break; sleep 1; done
echo "Package History: http://127.0.0.1:$port/PP/PackageHistory.aspx"
