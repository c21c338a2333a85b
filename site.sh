#!/usr/bin/env bash
# ./site.sh start  builds the page, starts PostgreSQL (with the schema and sample data loaded afresh),
#                  fastcgi-mono-server4 and nginx, and prints the address to open.
# ./site.sh stop   stops them.
# ./site.sh test   starts the site, runs the tests against it and stops it again.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
. "$here/site.conf"
run="$here/.run"
site="$here/site"
pgbin=/usr/lib/postgresql/15/bin
export SITE_URL="http://127.0.0.1:$PORT" DB_PORT

stop() {
    [ -f "$run/nginx.pid" ] && nginx -c "$run/nginx.conf" -s stop 2>/dev/null || true
    [ -f "$run/fastcgi.pid" ] && kill "$(cat "$run/fastcgi.pid")" 2>/dev/null || true
    [ -d "$run/pg" ] && runuser -u postgres -- "$pgbin/pg_ctl" -D "$run/pg" -m fast stop >/dev/null 2>&1 || true
    rm -f "$run/nginx.pid" "$run/fastcgi.pid"
}

start() {
    stop
    dotnet build "$here/src/App.vbproj" -nologo -v q
    sed -i "s/Port=[0-9]*/Port=$DB_PORT/" "$site/web.config"
    mkdir -p "$site/App_Data"
    rm -rf "$run" && mkdir -p "$run/pg" && chown postgres "$run" "$run/pg"

    runuser -u postgres -- "$pgbin/initdb" -D "$run/pg" -A trust -U postgres >"$run/initdb.log"
    runuser -u postgres -- "$pgbin/pg_ctl" -D "$run/pg" -l "$run/postgres.log" -w \
        -o "-p $DB_PORT -k $run -c listen_addresses=127.0.0.1" start >/dev/null
    psql="psql -h 127.0.0.1 -p $DB_PORT -q -v ON_ERROR_STOP=1"
    $psql -U postgres -c "create user cas" -c "create database cas owner cas"
    $psql -U cas -d cas -f "$here/db/schema.sql" -f "$here/db/sample.sql"

    fastcgi-mono-server4 /applications=/:"$site/" /socket=tcp:127.0.0.1:$FASTCGI_PORT >"$run/fastcgi.log" 2>&1 &
    echo $! >"$run/fastcgi.pid"
    cat >"$run/nginx.conf" <<CONF
daemon on;
pid $run/nginx.pid;
error_log $run/nginx-error.log;
events {}
http {
    include /etc/nginx/mime.types;
    access_log $run/nginx-access.log;
    client_body_temp_path $run;
    fastcgi_temp_path $run;
    server {
        listen 127.0.0.1:$PORT;
        root $site;
        location ~* ^/(bin|app_data)/|\.config\$ { return 404; }
        location ~ \.(aspx|ashx|axd)\$ {
            fastcgi_pass 127.0.0.1:$FASTCGI_PORT;
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
        }
    }
}
CONF
    nginx -c "$run/nginx.conf"
    for _ in $(seq 60); do
        curl -sf -o /dev/null "$SITE_URL/SignIn.aspx" && break
        sleep 1
    done
    cat <<MSG
The site is up at $SITE_URL/
  In-Patient module: $SITE_URL/NS/BedShiftingRequest.aspx?from=IP&Pt_No=PT0000001&IpNo=IP0001&AdmitDate=10/12/2026%2009:30:00%20AM&DoCode=D001&roomType=Semi%20Private%20Room
  CA module:         $SITE_URL/NS/BedShiftingRequest.aspx?from=CA
Sign in with any user code and hospital code (the sample's requests are at hospital H01). Stop it with ./site.sh stop
MSG
}

case "${1:-}" in
    start) start ;;
    stop) stop ;;
    test)
        start
        trap stop EXIT
        dotnet test "$here/tests" -nologo
        ;;
    *) echo "usage: $0 start|stop|test" >&2; exit 2 ;;
esac
