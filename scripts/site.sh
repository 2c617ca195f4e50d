#!/usr/bin/env bash
# The General Settings site: ASP.NET under Mono (fastcgi-mono-server4) behind nginx, on 127.0.0.1.
#   scripts/site.sh start   build, create the database when it is missing, start the site
#   scripts/site.sh stop    stop the site
#   scripts/site.sh test    build, start the site on a fresh database and run the tests
# SITE_PORT (8080) and FASTCGI_PORT (9123) choose the ports.
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
run=$root/.run
db=$root/src/App_Data/Portal.db
site_port=${SITE_PORT:-8080}
fastcgi_port=${FASTCGI_PORT:-9123}
url=http://127.0.0.1:$site_port

install() {
    local packages="mono-complete mono-fastcgi-server4 libmono-sqlite4.0-cil nginx-light sqlite3 curl"
    if ! dpkg -s $packages > /dev/null 2>&1; then
        apt-get update -qq
        DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $packages > /dev/null
    fi
    if [ ! -f "$root/src/node_modules/jquery/dist/jquery.min.js" ]; then
        npm install --prefix "$root/src" --no-save --no-package-lock --silent jquery@3.7.1
    fi
}

build() {
    dotnet build "$root/src/App.vbproj" -c Release -nologo -v quiet
    dotnet build "$root/stubs/Stubs.vbproj" -c Release -nologo -v quiet
}

create_database() {
    sqlite3 "$db" < "$root/src/App_Data/schema.sql"
    sqlite3 "$db" < "$root/stubs/sample-data.sql"
}

stop() {
    if [ -f "$run/nginx.pid" ]; then nginx -c "$run/nginx.conf" -s stop 2> /dev/null || true; fi
    if [ -f "$run/fastcgi.pid" ]; then kill "$(cat "$run/fastcgi.pid")" 2> /dev/null || true; fi
    rm -f "$run/fastcgi.pid"
}

start() {
    stop
    mkdir -p "$run"
    cat > "$run/nginx.conf" <<CONF
worker_processes 1;
pid $run/nginx.pid;
error_log $run/nginx-error.log;
events {}
http {
    access_log $run/nginx-access.log;
    client_body_temp_path $run/body;
    fastcgi_temp_path $run/fastcgi;
    proxy_temp_path $run/proxy;
    uwsgi_temp_path $run/uwsgi;
    scgi_temp_path $run/scgi;
    server {
        listen 127.0.0.1:$site_port;
        root $root/src;
        location / {
            fastcgi_pass 127.0.0.1:$fastcgi_port;
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
        }
    }
}
CONF
    nohup fastcgi-mono-server4 /applications=/:"$root/src/" /socket=tcp:127.0.0.1:$fastcgi_port > "$run/fastcgi.log" 2>&1 &
    echo $! > "$run/fastcgi.pid"
    nginx -c "$run/nginx.conf"
    for _ in $(seq 60); do
        if curl -sf -o /dev/null "$url/Login.aspx"; then return 0; fi
        sleep 1
    done
    echo "The site did not answer; see $run/fastcgi.log" >&2
    return 1
}

case "${1:-}" in
    start)
        install
        build
        [ -f "$db" ] || create_database
        start
        echo "Open $url/Login.aspx (the sign-in stand-in), which leads to $url/PP/GeneralSettings.aspx."
        echo "Stop the site with: scripts/site.sh stop"
        ;;
    stop)
        stop
        ;;
    test)
        install
        build
        rm -f "$db"
        create_database
        trap stop EXIT
        start
        SITE_URL=$url PORTAL_DB=$db dotnet test "$root/tests/Tests.vbproj" -nologo
        ;;
    *)
        echo "usage: scripts/site.sh start|stop|test" >&2
        exit 2
        ;;
esac
