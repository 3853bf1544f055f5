#!/usr/bin/env bash
# Sets up and starts the Pending Returned Bags page on this machine (as root): Debian's packages,
# PostgreSQL with the schema and the sample data, the build, and fastcgi-mono-server4 behind nginx.
# Settings: WEB_PORT (8080), FASTCGI_PORT (9000), RUN_DIR (/tmp/pending-returned-bags).
set -euo pipefail
cd "$(dirname "$0")"
WEB_PORT=${WEB_PORT:-8080}
FASTCGI_PORT=${FASTCGI_PORT:-9000}
RUN_DIR=${RUN_DIR:-/tmp/pending-returned-bags}

missing=$(for p in mono-devel mono-fastcgi-server4 nginx-light postgresql curl; do
    dpkg -s "$p" >/dev/null 2>&1 || echo "$p"; done)
command -v npm >/dev/null || missing="$missing npm"
if [ -n "$missing" ]; then
    apt-get update -q && DEBIAN_FRONTEND=noninteractive apt-get install -y -q $missing
fi

pg_ctlcluster $(pg_lsclusters -h | head -1 | cut -d' ' -f1,2) start >/dev/null 2>&1 || true
until su postgres -c 'pg_isready -q'; do sleep 1; done
if [ -z "$(su postgres -c "psql -tAc \"SELECT 1 FROM pg_roles WHERE rolname = 'bloodbank'\"")" ]; then
    su postgres -c "psql -q -c \"CREATE ROLE bloodbank LOGIN PASSWORD 'bloodbank'\" -c 'CREATE DATABASE bloodbank OWNER bloodbank'"
    PGPASSWORD=bloodbank psql -h 127.0.0.1 -U bloodbank -d bloodbank -q -v ON_ERROR_STOP=1 -f src/schema.sql -f stubs/sample-data.sql
fi

dotnet build src/App.vbproj -nologo -v q
dotnet build stubs/Stubs.vbproj -nologo -v q

mkdir -p "$RUN_DIR"
for pid in "$RUN_DIR"/*.pid; do [ -e "$pid" ] && kill "$(cat "$pid")" 2>/dev/null || true; done
sleep 1
cat > "$RUN_DIR/nginx.conf" <<CONF
pid $RUN_DIR/nginx.pid;
error_log $RUN_DIR/nginx-error.log;
events {}
http {
    access_log off;
    server {
        listen 127.0.0.1:$WEB_PORT;
        root $PWD/site;
        location / {
            fastcgi_pass 127.0.0.1:$FASTCGI_PORT;
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
        }
    }
}
CONF
nginx -c "$RUN_DIR/nginx.conf"
setsid fastcgi-mono-server4 /applications=/:"$PWD/site" /socket=tcp:127.0.0.1:"$FASTCGI_PORT" \
    </dev/null >"$RUN_DIR/fastcgi.log" 2>&1 & echo $! >"$RUN_DIR/fastcgi.pid"
url="http://127.0.0.1:$WEB_PORT/Login.aspx"
for i in $(seq 60); do curl -sf -o /dev/null "$url" && break; sleep 1; done
curl -sf -o /dev/null "$url" || { cat "$RUN_DIR/fastcgi.log" "$RUN_DIR/nginx-error.log"; exit 1; }
echo "Open $url"
