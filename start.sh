#!/usr/bin/env bash
# Installs what is missing, builds, starts PostgreSQL, loads the schema and the sample data,
# and serves src/ with fastcgi-mono-server4 behind nginx on 127.0.0.1:$EMR_PORT (nginx serves the datetimepicker CSS from node_modules).
set -euo pipefail
cd "$(dirname "$0")"
EMR_PORT=${EMR_PORT:-8080}
FASTCGI_PORT=${FASTCGI_PORT:-9000}
RUN_DIR=${RUN_DIR:-/tmp/emr-site}

if ! command -v mono >/dev/null || ! command -v fastcgi-mono-server4 >/dev/null || ! command -v nginx >/dev/null; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete mono-fastcgi-server4 nginx-light >/dev/null
fi
(cd src && npm install --no-audit --no-fund --silent)
dotnet build src/App.vbproj -nologo -v:q

pg_ctlcluster 15 main start 2>/dev/null || true
runuser -u postgres -- psql -q -v ON_ERROR_STOP=1 <<'SQL'
DROP DATABASE IF EXISTS emr WITH (FORCE);
DROP ROLE IF EXISTS emr;
CREATE ROLE emr LOGIN PASSWORD 'emr';
CREATE DATABASE emr OWNER emr;
SQL
PGPASSWORD=emr psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U emr emr -f db/schema.sql -f stubs/sample-data.sql

if [ -f "$RUN_DIR/nginx.pid" ]; then nginx -p "$RUN_DIR" -c nginx.conf -s stop 2>/dev/null || true; fi
pkill -f "fastcgi-mono-server4.*:$FASTCGI_PORT" 2>/dev/null || true
while pgrep -f "fastcgi-mono-server4.*:$FASTCGI_PORT" >/dev/null; do sleep 0.5; done
mkdir -p "$RUN_DIR"
cat > "$RUN_DIR/nginx.conf" <<CONF
pid $RUN_DIR/nginx.pid;
error_log $RUN_DIR/error.log;
events {}
http {
    access_log off;
    server {
        listen 127.0.0.1:$EMR_PORT;
        root $PWD/src;
        location = /CSS/jquery.datetimepicker.css {
            alias $PWD/src/node_modules/jquery-datetimepicker/jquery.datetimepicker.css;
            default_type text/css;
        }
        location / {
            fastcgi_pass 127.0.0.1:$FASTCGI_PORT;
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
        }
    }
}
CONF
MONO_IOMAP=all nohup fastcgi-mono-server4 /applications=/:"$PWD/src/" /socket=tcp:127.0.0.1:$FASTCGI_PORT >"$RUN_DIR/mono.log" 2>&1 &
nginx -p "$RUN_DIR" -c nginx.conf
for _ in $(seq 1 60); do
    curl -sf -o /dev/null "http://127.0.0.1:$EMR_PORT/Login.aspx" && break
    sleep 1
done
curl -sf -o /dev/null "http://127.0.0.1:$EMR_PORT/Login.aspx"
D=$(date +%d/%m/%Y -d '5 days ago')
echo "Serving: http://127.0.0.1:$EMR_PORT/EMR/IPProgressNote.aspx?pt_no=PT5001&DoCode=D001&IPNo=IP1001&Admitdate=$D&CvSlno=1&TrSlno=1"
