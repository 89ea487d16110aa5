#!/usr/bin/env bash
# Sets up and serves the chart locator on loopback (run as root on Debian).
#   bash serve.sh        installs what is missing, prepares the database, builds and serves the page
#   bash serve.sh test   the same, then runs the tests in tests/ against the served page and stops it
set -euo pipefail
cd "$(dirname "$0")"
PORT=${PORT:-8080}
FASTCGI_PORT=${FASTCGI_PORT:-9000}
RUN=/tmp/chartlocator

missing=""
for package in mono-fastcgi-server4 mono-mcs nginx-light postgresql curl; do
    dpkg -s $package >/dev/null 2>&1 || missing="$missing $package"
done
if [ -n "$missing" ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $missing >/dev/null
fi

service postgresql start >/dev/null
database() { su postgres -c "psql -tAq $*"; }
[ -n "$(database "-c \"SELECT 1 FROM pg_roles WHERE rolname = 'mrd'\"")" ] || database "-c \"CREATE ROLE mrd LOGIN PASSWORD 'mrd'\""
[ -n "$(database "-c \"SELECT 1 FROM pg_database WHERE datname = 'mrd'\"")" ] || {
    database "-c 'CREATE DATABASE mrd OWNER mrd'"
    PGPASSWORD=mrd psql -q -h localhost -U mrd -d mrd -f src/App_Data/schema.sql
}

dotnet build src/App.vbproj -nologo -v quiet

stop() {
    for pid in $(cat $RUN/*.pid 2>/dev/null); do
        kill $pid 2>/dev/null && while kill -0 $pid 2>/dev/null; do sleep 0.2; done
    done
    rm -f $RUN/*.pid
}
stop
mkdir -p $RUN
cat > $RUN/nginx.conf <<CONF
pid $RUN/nginx.pid;
error_log $RUN/nginx.log;
events {}
http {
    access_log off;
    server {
        listen 127.0.0.1:$PORT;
        root $PWD/src;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_pass 127.0.0.1:$FASTCGI_PORT;
        }
    }
}
CONF
setsid fastcgi-mono-server4 /applications=/:$PWD/src/ /socket=tcp:127.0.0.1:$FASTCGI_PORT >$RUN/fastcgi.log 2>&1 &
echo $! > $RUN/fastcgi.pid
nginx -c $RUN/nginx.conf
URL=http://127.0.0.1:$PORT/ChartLocator.aspx
for _ in $(seq 60); do curl -sf -o /dev/null $URL && break; sleep 2; done

if [ "${1:-}" = test ]; then
    trap stop EXIT
    PGPASSWORD=mrd psql -q -h localhost -U mrd -d mrd -f tests/data.sql
    CHARTLOCATOR_URL=$URL dotnet test tests -nologo
else
    echo "Serving $URL"
fi
