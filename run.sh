#!/bin/bash
# ./run.sh start : installs what is missing, builds, loads PostgreSQL with the schema and the
#                  sample data, starts the Tally stand-in, the FastCGI server and nginx.
# ./run.sh test  : the same, then runs the tests.
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$PWD
RUN=$ROOT/.run
SITE=http://127.0.0.1:8080
export MONO_IOMAP=all
mkdir -p "$RUN"

install() {
    local missing=()
    for package in mono-fastcgi-server4 mono-devel nginx-light postgresql; do
        dpkg -s "$package" >/dev/null 2>&1 || missing+=("$package")
    done
    if [ ${#missing[@]} -gt 0 ]; then
        apt-get update -qq
        DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${missing[@]}" >/dev/null
    fi
}

build() {
    dotnet build -nologo -v q stubs/TallyServer/TallyServer.vbproj
    dotnet build -nologo -v q src/App.vbproj
}

database() {
    local cluster
    cluster=$(pg_lsclusters -h | head -1 | awk '{print $1 " " $2}')
    pg_ctlcluster $cluster start 2>/dev/null || true
    su postgres -c "psql -tAc \"select 1 from pg_roles where rolname = 'hospital'\"" | grep -q 1 ||
        su postgres -c "psql -qc \"create role hospital login password 'hospital'\""
    su postgres -c "psql -tAc \"select 1 from pg_database where datname = 'hospital'\"" | grep -q 1 ||
        su postgres -c "createdb -O hospital hospital"
    PGPASSWORD=hospital psql -h 127.0.0.1 -U hospital -d hospital -q -v ON_ERROR_STOP=1 \
        -f db/schema.sql -f db/procedures.sql -f db/sample.sql 2>&1 | grep -v NOTICE || true
}

stop() {
    for name in tally fastcgi; do
        [ -f "$RUN/$name.pid" ] && kill "$(cat "$RUN/$name.pid")" 2>/dev/null || true
    done
    [ -f "$RUN/nginx.pid" ] && nginx -c "$RUN/nginx.conf" -s stop 2>/dev/null || true
    sleep 1
}

services() {
    stop
    (cd stubs/TallyServer/bin && exec mono TallyServer.exe) >"$RUN/tally.log" 2>&1 &
    echo $! >"$RUN/tally.pid"
    fastcgi-mono-server4 /applications=/:"$ROOT/src" /socket=tcp:127.0.0.1:9001 >"$RUN/fastcgi.log" 2>&1 &
    echo $! >"$RUN/fastcgi.pid"
    cat >"$RUN/nginx.conf" <<CONF
worker_processes 1;
pid $RUN/nginx.pid;
error_log $RUN/nginx-error.log;
events {}
http {
    access_log off;
    client_body_temp_path $RUN/nginx-body;
    fastcgi_temp_path $RUN/nginx-fastcgi;
    server {
        listen 127.0.0.1:8080;
        root $ROOT/src;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_pass 127.0.0.1:9001;
        }
    }
}
CONF
    nginx -c "$RUN/nginx.conf"
    for _ in $(seq 60); do
        curl -s -o /dev/null "$SITE/SignIn.aspx" && return 0
        sleep 1
    done
    echo "the site did not come up: see $RUN/fastcgi.log" >&2
    return 1
}

case "${1:-start}" in
    start)
        install; build; database; services
        echo "Open $SITE/FAInterface/TallyIntegration.aspx (sign in with HoCode CH01 and any UserCode)" ;;
    test)
        install; build; database; services
        status=0
        dotnet test tests/Tests.vbproj || status=$?
        stop
        exit $status ;;
    stop)
        stop ;;
esac
