#!/usr/bin/env bash
# ./site.sh start   builds the site and starts it on 127.0.0.1: the SQL Server stand-in, fastcgi-mono-server4, nginx
# ./site.sh stop    stops each process that start started, by its process id
# ./site.sh test    starts the site, runs the tests against it, and stops it
set -euo pipefail
cd "$(dirname "$0")"
. ./site.settings
ROOT=$PWD
RUN=$ROOT/run
PAGE_URL=http://127.0.0.1:$WEB_PORT/IP/DischargedPatientSearch.aspx

start() {
    npm ci --no-audit --no-fund
    dotnet build src/App.vbproj
    dotnet build stubs/SqlServer/SqlServer.vbproj
    mkdir -p "$RUN" "$(dirname "$DATABASE")"
    dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll "$SQL_PORT" "$DATABASE" src/Schema.sql > "$RUN/sqlserver.log" 2>&1 &
    echo $! > "$RUN/sqlserver.pid"
    fastcgi-mono-server4 /applications=/:"$ROOT/site/" /socket=tcp:127.0.0.1:"$FASTCGI_PORT" > "$RUN/fastcgi.log" 2>&1 &
    echo $! > "$RUN/fastcgi.pid"
    cat > "$RUN/nginx.conf" <<CONF
daemon off;
pid $RUN/nginx.pid;
error_log $RUN/nginx.log;
events {}
http {
    include /etc/nginx/mime.types;
    access_log off;
    client_body_temp_path $RUN/nginx-body;
    fastcgi_temp_path $RUN/nginx-fastcgi;
    server {
        listen 127.0.0.1:$WEB_PORT;
        root $ROOT/site;
        location ~ \.(aspx|axd)\$ {
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
            fastcgi_pass 127.0.0.1:$FASTCGI_PORT;
        }
        # The npm packages, at the paths that the page names
        location = /jqueryui/js/jquery-1.9.0.min.js { alias $ROOT/node_modules/jquery/jquery.min.js; }
        location = /jquery/jquery.dataTables.min.js { alias $ROOT/node_modules/datatables/media/js/jquery.dataTables.min.js; }
        location = /jqueryui/js/jquery-ui-1.10.0.min.js {
            alias $ROOT/node_modules/jquery-ui/jquery-ui.js;
            # The package's file opens with a CommonJS require of jquery; in the page, jQuery is already global.
            sub_filter "var jQuery = require('jquery');" "";
            sub_filter_types application/javascript;
        }
        location = /jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css { alias $ROOT/node_modules/jquery-ui/themes/cupertino/jquery-ui.css; }
        location /jqueryui/css/cupertino/images/ { alias $ROOT/node_modules/jquery-ui/themes/cupertino/images/; }
    }
}
CONF
    nginx -c "$RUN/nginx.conf" >> "$RUN/nginx.log" 2>&1 &
    echo $! > "$RUN/nginx.pid"
    for i in $(seq 60); do
        if curl -sf -o /dev/null "$PAGE_URL" && (exec 3<>"/dev/tcp/127.0.0.1/$SQL_PORT") 2>/dev/null; then
            echo "$PAGE_URL"
            return
        fi
        sleep 1
    done
    echo "the site did not start: see $RUN/*.log" >&2
    return 1
}

stop() {
    for pidfile in "$RUN"/*.pid; do
        [ -e "$pidfile" ] && kill "$(cat "$pidfile")" 2>/dev/null || true
        rm -f "$pidfile"
    done
}

run_tests() {
    trap stop EXIT
    start
    SITE_URL=$PAGE_URL DATABASE=$ROOT/$DATABASE dotnet test tests/Tests.vbproj
}

case "${1:-}" in
    start) start ;;
    stop) stop ;;
    test) run_tests ;;
    *) echo "usage: $0 start|stop|test" >&2; exit 2 ;;
esac
