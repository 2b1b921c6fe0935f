#!/usr/bin/env bash
# Kit Issue: bash run.sh start   installs what is missing, loads the database, builds, serves the page
#            bash run.sh test    the same, then runs the tests
set -euo pipefail
cd "$(dirname "$0")"
root=$(pwd)
port=${KITISSUE_PORT:-8080}
export MONO_IOMAP=all

if ! command -v mono >/dev/null || ! command -v fastcgi-mono-server4 >/dev/null || ! command -v nginx >/dev/null \
    || ! command -v pg_ctlcluster >/dev/null || [ ! -d /usr/share/javascript/jquery-ui-themes/cupertino ]; then
  apt-get update -q
  DEBIAN_FRONTEND=noninteractive apt-get install -y -q mono-complete postgresql nginx-light mono-fastcgi-server4 \
    libjs-jquery libjs-jquery-ui libjs-jquery-ui-theme-cupertino
fi

# PostgreSQL on 127.0.0.1, with the schema and seed loaded anew
pg=$(ls /etc/postgresql | sort -n | tail -n 1)
for i in $(seq 30); do
  pg_isready -q -h 127.0.0.1 && break
  pg_ctlcluster "$pg" main status >/dev/null 2>&1 || pg_ctlcluster "$pg" main start </dev/null >/dev/null 2>&1 || true
  sleep 1
done
runuser -u postgres -- psql -q -v ON_ERROR_STOP=1 >/dev/null <<'SQL'
SELECT pg_terminate_backend(pid) FROM pg_stat_activity WHERE datname = 'kitissue' AND pid <> pg_backend_pid();
DROP DATABASE IF EXISTS kitissue;
DROP ROLE IF EXISTS kitissue;
CREATE ROLE kitissue LOGIN PASSWORD 'kitissue';
CREATE DATABASE kitissue OWNER kitissue;
SQL
PGPASSWORD=kitissue psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U kitissue -d kitissue -f db/kitissue.sql

dotnet build src/App.vbproj -nologo -v q

# fastcgi-mono-server4 behind nginx, both on 127.0.0.1
pkill -f "fastcgi-mono-server4.exe" || true
pkill -f "nginx: master process nginx -c /tmp/kitissue-nginx.conf" || true
sleep 1
nohup fastcgi-mono-server4 /applications=/:"$root/web/" /socket=tcp:127.0.0.1:9000 >/tmp/kitissue-fastcgi.log 2>&1 </dev/null &
cat >/tmp/kitissue-nginx.conf <<CONF
events {}
pid /tmp/kitissue-nginx.pid;
http {
  include /etc/nginx/mime.types;
  access_log /tmp/kitissue-access.log;
  error_log /tmp/kitissue-error.log;
  server {
    listen 127.0.0.1:$port;
    location /javascript/ { alias /usr/share/javascript/; }
    location = /jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css { alias /usr/share/javascript/jquery-ui-themes/cupertino/jquery-ui.css; }
    location /jqueryui/css/cupertino/ { alias /usr/share/javascript/jquery-ui-themes/cupertino/; }
    location / {
      root $root/web;
      fastcgi_pass 127.0.0.1:9000;
      include /etc/nginx/fastcgi_params;
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_param PATH_INFO "";
    }
  }
}
CONF
nginx -c /tmp/kitissue-nginx.conf </dev/null >/dev/null 2>&1
for i in $(seq 60); do
  curl -sf -o /dev/null "http://127.0.0.1:$port/CSSD/CSSDKitIssue.aspx" && break
  sleep 1
done
echo "Kit Issue: open http://127.0.0.1:$port/SignIn.axd?UserCode=admin&HoCode=H1&OutletCode=CSSD"

if [ "${1:-start}" = test ]; then
  dotnet test tests/App.Tests/App.Tests.vbproj -nologo
fi
