#!/usr/bin/env bash
# The pharmacy screen's commands: ./run.sh install | build | start | stop | test
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$PWD
RUN=$ROOT/.run                   # logs, pid files and the web server's settings
PG=${TMPDIR:-/tmp}/pharmacy-pg   # the database's folder, where its user, postgres, can reach it
PORT=${PORT:-8080}
PGPORT=5433
PGBIN=/usr/lib/postgresql/15/bin

install() {
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y postgresql-15 mono-fastcgi-server4 nginx-light chromium chromium-driver
    npm ci
}

build() {
    dotnet build src/App.vbproj
    ln -sfn ../stubs src/stubs     # the sign-in stand-in is served inside the application
    local ui=node_modules/jquery-ui
    mkdir -p src/jqueryui/js src/jqueryui/css/cupertino
    cp node_modules/jquery/jquery.js src/jqueryui/js/jquery-1.9.0.js
    sed 1d $ui/jquery-ui.js > src/jqueryui/js/jquery-ui-1.10.5.js    # less its CommonJS require line
    cp $ui/themes/cupertino/jquery-ui.css src/jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css
    cp -r $ui/themes/cupertino/images src/jqueryui/css/cupertino/
}

database() {
    if [ ! -d "$PG/data" ]; then
        mkdir -p "$PG" && chown postgres "$PG"
        su postgres -c "$PGBIN/initdb -A trust -U postgres -D '$PG/data'" >/dev/null
    fi
    su postgres -c "$PGBIN/pg_ctl -D '$PG/data' -l '$PG/postgres.log' -o '-p $PGPORT -k $PG -c listen_addresses=127.0.0.1' -w start" >/dev/null
    export PGOPTIONS='-c client_min_messages=warning'
    psql -h 127.0.0.1 -p $PGPORT -U postgres -q -c 'DROP DATABASE IF EXISTS pharmacy' -c 'CREATE DATABASE pharmacy'
    psql -h 127.0.0.1 -p $PGPORT -U postgres -q -d pharmacy -v ON_ERROR_STOP=1 -f src/App_Data/schema.sql -f stubs/sample-data.sql
}

start() {
    build
    stop
    mkdir -p "$RUN"
    database
    cat > "$RUN/nginx.conf" <<CONF
user root;
pid $RUN/nginx.pid;
error_log $RUN/nginx-error.log;
events {}
http {
    access_log off;
    client_body_temp_path $RUN;
    fastcgi_temp_path $RUN;
    server {
        listen 127.0.0.1:$PORT;
        root $ROOT/src;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_pass 127.0.0.1:9000;
        }
    }
}
CONF
    PATH=$ROOT/stubs:$PATH nohup fastcgi-mono-server4 /applications=/:"$ROOT/src" /socket=tcp:127.0.0.1:9000 \
        > "$RUN/mono.log" 2>&1 &
    echo $! > "$RUN/mono.pid"
    nginx -c "$RUN/nginx.conf" -p "$RUN"
    local url=http://127.0.0.1:$PORT/Pharmacy/CPOEMedicines.aspx
    for _ in $(seq 120); do
        curl -sf -o /dev/null "$url" && break
        sleep 1
    done
    echo "The screen is at $url"
}

stop() {
    [ -f "$RUN/nginx.pid" ] && nginx -c "$RUN/nginx.conf" -p "$RUN" -s stop 2>/dev/null || true
    [ -f "$RUN/mono.pid" ] && kill "$(cat "$RUN/mono.pid")" 2>/dev/null || true
    rm -f "$RUN/nginx.pid" "$RUN/mono.pid"
    [ -f "$PG/data/postmaster.pid" ] && su postgres -c "$PGBIN/pg_ctl -D '$PG/data' -w stop" >/dev/null || true
}

test() {
    start
    trap stop EXIT
    SITE_URL=http://127.0.0.1:$PORT dotnet test tests/Tests.vbproj
}

"$@"
