#!/usr/bin/env bash
# Installs what is missing (Debian's packages; NuGet comes with the build), builds, starts PostgreSQL and
# serves src/ with fastcgi-mono-server4 behind nginx on 127.0.0.1:$PORT.
#   ./run.sh start [FILE.sql ...]  keeps the database; with SQL files, makes it anew from the schema and them
#   ./run.sh test                  start with tests/data.sql, then run the tests
set -euo pipefail
cd "$(dirname "$0")"
PORT=${PORT:-8080}
FCGI_PORT=${FCGI_PORT:-9000}
SITE=$PWD/src
RUN=/tmp/certificates-site

install_packages() {
    local need=""
    for p in mono-devel mono-fastcgi-server4 nginx-light binutils-mingw-w64-x86-64 postgresql libjs-jquery libjs-jquery-ui; do
        dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
    done
    if [ -n "$need" ]; then
        apt-get update -qq
        DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null
    fi
}

start_database() {
    local cluster
    cluster=$(pg_lsclusters -h | awk 'NR==1 {print $1 " " $2}')
    pg_ctlcluster $cluster start >/dev/null 2>&1 || true
    until su postgres -c "psql -qAtc 'select 1'" >/dev/null 2>&1; do sleep 1; done
    su postgres -c "psql -qv ON_ERROR_STOP=1" <<'SQL'
SELECT 'CREATE ROLE certificates LOGIN PASSWORD ''certificates'''
WHERE NOT EXISTS (SELECT FROM pg_roles WHERE rolname = 'certificates') \gexec
SQL
    local exists
    exists=$(su postgres -c "psql -qAtc \"SELECT 1 FROM pg_database WHERE datname = 'certificates'\"")
    if [ $# -gt 0 ] || [ -z "$exists" ]; then
        su postgres -c "psql -qc 'DROP DATABASE IF EXISTS certificates WITH (FORCE)' -c 'CREATE DATABASE certificates OWNER certificates'"
        for f in src/Sql/schema.sql "$@"; do
            PGPASSWORD=certificates psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U certificates -d certificates -f "$f"
        done
    fi
}

start_site() {
    mkdir -p "$RUN"
    [ -f "$RUN/nginx.pid" ] && nginx -c "$RUN/nginx.conf" -s stop 2>/dev/null || true
    [ -f "$RUN/fastcgi.pid" ] && kill "$(cat "$RUN/fastcgi.pid")" 2>/dev/null || true
    sleep 1
    cat > "$RUN/nginx.conf" <<CONF
worker_processes 1;
pid $RUN/nginx.pid;
error_log $RUN/nginx-error.log;
events {}
http {
    include /etc/nginx/mime.types;
    access_log off;
    server {
        listen 127.0.0.1:$PORT;
        root $SITE;
        location /javascript/ { alias /usr/share/javascript/; }
        location / {
            fastcgi_pass 127.0.0.1:$FCGI_PORT;
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
        }
    }
}
CONF
    nohup fastcgi-mono-server4 /applications=/:"$SITE" /socket=tcp:127.0.0.1:$FCGI_PORT > "$RUN/fastcgi.log" 2>&1 &
    echo $! > "$RUN/fastcgi.pid"
    nginx -c "$RUN/nginx.conf"
    for _ in $(seq 60); do
        curl -fs -o /dev/null "http://127.0.0.1:$PORT/SignIn.aspx" && break
        sleep 2
    done
    echo "Open http://127.0.0.1:$PORT/EMR/Certificates.aspx?pt_no=P1001&DoCode=D01&VisitNo=V1"
}

command=${1:-start}
shift || true
install_packages
dotnet build src/App.vbproj -nologo -v q
case "$command" in
    start) start_database "$@"; start_site ;;
    test)
        start_database tests/data.sql
        start_site
        SITE_URL="http://127.0.0.1:$PORT" dotnet test tests/Tests.vbproj -nologo
        ;;
    *) echo "usage: $0 start [FILE.sql ...] | test" >&2; exit 2 ;;
esac
