#!/bin/bash
# Builds and serves the study status page on this machine (see README.md).
#   bash site.sh test    installs what the machine lacks, builds, starts everything, runs the tests and stops it again
#   bash site.sh start   installs and builds, starts PostgreSQL (schema and sample rows), the ASP.NET host and nginx on 127.0.0.1
#   bash site.sh stop
set -e
cd "$(dirname "$0")"
ROOT=$PWD RUN=/tmp/radiology-site PORT=${PORT:-8080} DBPORT=55432 FCGIPORT=9123
PG=$(ls -d /usr/lib/postgresql/*/bin 2>/dev/null | tail -1)

deps() {
    dpkg -s mono-complete mono-fastcgi-server4 nginx-light postgresql >/dev/null 2>&1 || {
        apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete mono-fastcgi-server4 nginx-light postgresql >/dev/null
        PG=$(ls -d /usr/lib/postgresql/*/bin | tail -1); }
    [ -d src/node_modules/jquery ] || (cd src && npm install --no-audit --no-fund --silent)
}

build() {
    dotnet build src/App.vbproj -nologo -v q
    cp stubs/Login.aspx src/Login.aspx
}

stop() {
    [ -f $RUN/nginx.conf ] && nginx -c $RUN/nginx.conf -s stop 2>/dev/null || true
    pkill -f "fastcgi-mono-server4.exe /applications=/:$ROOT/src/" || true
    [ -d $RUN/db ] && runuser -u postgres -- $PG/pg_ctl -D $RUN/db -m fast stop >/dev/null || true
    rm -rf $RUN
}

start() {
    stop
    install -d -o postgres $RUN/db && mkdir -p $RUN/tmp
    runuser -u postgres -- $PG/initdb -D $RUN/db -A trust -U postgres >/dev/null
    runuser -u postgres -- $PG/pg_ctl -D $RUN/db -l $RUN/db/log -w -o "-p $DBPORT -k $RUN/db -c listen_addresses=127.0.0.1" start >/dev/null
    psql -h 127.0.0.1 -p $DBPORT -U postgres -q -c "CREATE DATABASE radiology"
    PGOPTIONS="-c client_min_messages=warning" psql -h 127.0.0.1 -p $DBPORT -U postgres -d radiology -q -v ON_ERROR_STOP=1 -f src/App_Data/schema.sql -f stubs/sample.sql
    PATH=$ROOT/stubs:$PATH nohup fastcgi-mono-server4 /applications=/:$ROOT/src/ /socket=tcp:127.0.0.1:$FCGIPORT >$RUN/mono.log 2>&1 &
    cat >$RUN/nginx.conf <<CONF
pid $RUN/nginx.pid;
error_log $RUN/nginx.log;
events {}
http {
    access_log off;
    client_body_temp_path $RUN/tmp; proxy_temp_path $RUN/tmp; fastcgi_temp_path $RUN/tmp; uwsgi_temp_path $RUN/tmp; scgi_temp_path $RUN/tmp;
    server {
        listen 127.0.0.1:$PORT;
        root $ROOT/src;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_pass 127.0.0.1:$FCGIPORT;
        }
    }
}
CONF
    nginx -c $RUN/nginx.conf </dev/null >/dev/null 2>>$RUN/nginx.log
    for i in $(seq 90); do curl -sf -o /dev/null http://127.0.0.1:$PORT/Login.aspx && break; sleep 2; done
    echo "Open http://127.0.0.1:$PORT/Radiology/RadiologyResultStudyStatus.aspx?Module=RAD and sign in as ANNA (or BEN, DINA)."
}

case "$1" in
    start) deps; build; start ;;
    stop) stop ;;
    test)
        deps; build; start
        trap stop EXIT
        dotnet build tests/Tests.vbproj -nologo -v q
        mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" tests/bin/Tests.dll -noshadow ;;
    *) echo "usage: bash site.sh start|stop|test"; exit 2 ;;
esac
