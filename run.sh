#!/bin/bash
# bash run.sh test   installs what the project needs, builds it and runs all tests
# bash run.sh start  installs what the project needs, builds and starts the site on http://127.0.0.1:8080 (bash run.sh stop stops it)
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$PWD
RUN=${RUN_DIR:-/tmp/securityadmins}
SQL_PORT=14330

install() {
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete mono-fastcgi-server4 nginx-light libmono-sqlite4.0-cil sqlite3 >/dev/null
  npm ci --no-audit --no-fund
}

build() {
  dotnet build src/App.vbproj -nologo -v q
  dotnet build stubs/SqlServer/SqlServer.vbproj -nologo -v q
  cp node_modules/jquery/dist/jquery.min.js src/App_JScript/jquery-1.12.4.min.js
}

# start DATABASE SITE:PORT... - the SQL Server stand-in on DATABASE, then one FastCGI server and nginx site per SITE:PORT
start() {
  mkdir -p "$RUN/tmp"
  mono stubs/SqlServer/bin/SqlServer.exe $SQL_PORT "$1" > "$RUN/sqlserver.log" 2>&1 & echo $! > "$RUN/sqlserver.pid"
  shift
  local servers="" fcgi=9000
  for site in "$@"; do
    fastcgi-mono-server4 /applications=/:"${site%%:*}" /socket=tcp:127.0.0.1:$fcgi > "$RUN/fastcgi-$fcgi.log" 2>&1 & echo $! > "$RUN/fastcgi-$fcgi.pid"
    servers="$servers server { listen 127.0.0.1:${site##*:}; root ${site%%:*}; location / { include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO \"\"; fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name; fastcgi_pass 127.0.0.1:$fcgi; } }"
    fcgi=$((fcgi + 1))
  done
  cat > "$RUN/nginx.conf" <<CONF
user root; worker_processes 1; pid $RUN/nginx.pid; error_log $RUN/nginx-error.log;
events { worker_connections 64; }
http { access_log off; client_body_temp_path $RUN/tmp; fastcgi_temp_path $RUN/tmp; proxy_temp_path $RUN/tmp;
  uwsgi_temp_path $RUN/tmp; scgi_temp_path $RUN/tmp; $servers }
CONF
  nginx -c "$RUN/nginx.conf"
  for site in "$@"; do
    for i in $(seq 60); do [[ $(curl -s -o /dev/null -w '%{http_code}' "http://127.0.0.1:${site##*:}/") =~ ^(000|502)$ ]] || break; sleep 1; done
  done
}

stop() {
  [ -f "$RUN/nginx.pid" ] && nginx -c "$RUN/nginx.conf" -s stop 2>/dev/null || true
  for pid in "$RUN"/*.pid; do [ -f "$pid" ] && kill "$(cat "$pid")" 2>/dev/null; rm -f "$pid"; done
  sleep 1
}

case "${1:-}" in
  test)
    install
    build
    dotnet build tests/Tests.vbproj -nologo -v q
    stop
    rm -rf "$RUN" && mkdir -p "$RUN"
    # A second copy of the site runs as a passive node.
    cp -r src "$RUN/passive" && sed -i 's/key="PassiveNode" value="False"/key="PassiveNode" value="True"/' "$RUN/passive/web.config"
    trap stop EXIT
    sqlite3 "$RUN/test.db" < src/App_Data/schema.sql
    start "$RUN/test.db" "$ROOT/src:8080" "$RUN/passive:8081"
    mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" tests/bin/Tests.dll -parallel none | tee "$RUN/tests.log" || status=$?
    awk '/Total:/ { gsub(",", ""); print "Tests: " $3 - $5 - $7 - $9 " passed, " $5 + $7 " failed" }' "$RUN/tests.log" | tail -1
    exit ${status:-0}
    ;;
  start)
    install
    build
    stop
    DB=src/App_Data/securityadmins.db
    [ -f $DB ] || { sqlite3 $DB < src/App_Data/schema.sql; sqlite3 $DB < stubs/sample-data.sql; }
    start $DB "$ROOT/src:8080"
    echo "Open http://127.0.0.1:8080/admin/securityadmins/default.aspx and sign in as HALO\\alice (any password)."
    ;;
  stop) stop ;;
  *) echo "usage: bash run.sh test|start|stop" >&2; exit 2 ;;
esac
