#!/bin/bash
# ./site.sh start|stop|test — builds and runs the site on http://127.0.0.1:8080/:
# nginx -> fastcgi-mono-server4 (127.0.0.1:9000) -> 002_Business/src, with the SQL Server
# stand-in on 127.0.0.1:14330. Logs, pids and the generated nginx.conf are in run/.
set -e
root=$(cd "$(dirname "$0")" && pwd)
site=$root/002_Business/src
run=${RUN_DIR:-$root/run}
port=${SITE_PORT:-8080}
fport=${FCGI_PORT:-9000}
sqlsrv=$root/stubs/SqlServer
export PATH=$root/stubs/vbnc:$PATH MONO_IOMAP=all

build() {
  (cd "$site" && flock /tmp/business-build.lock dotnet build -nologo -v q Business.vbproj)
  dotnet build -nologo -v q "$sqlsrv/SqlServer.csproj"
  [ -f "$site/App_Data/aspnetdb.sqlite" ] ||
    sqlite3 "$site/App_Data/aspnetdb.sqlite" < "$site/App_Data/aspnetdb.sql"
}

stop() {
  for p in nginx fastcgi sqlserver; do
    if [ -f "$run/$p.pid" ]; then
      pid=$(cat "$run/$p.pid")
      kill "$pid" 2>/dev/null || true
      for _ in $(seq 50); do kill -0 "$pid" 2>/dev/null || break; sleep 0.2; done
      kill -9 "$pid" 2>/dev/null || true
      rm -f "$run/$p.pid"
    fi
  done
}

start() {
  stop
  build
  serve
}

# Starts fastcgi and nginx on $SITE_PORT/$FCGI_PORT (run folder $RUN_DIR) on the built site, and
# the SQL Server stand-in unless one already listens on 14330.
serve() {
  stop
  mkdir -p "$run/tmp"
  if ! (exec 3<>/dev/tcp/127.0.0.1/14330) 2>/dev/null; then
    (cd "$site" && exec dotnet "$sqlsrv/bin/Debug/net10.0/SqlServer.dll" --port 14330 \
       --db App_Data/ShiTi.db --schema App_Data/ShiTi.sql) > "$run/sqlserver.log" 2>&1 &
    echo $! > "$run/sqlserver.pid"
    for _ in $(seq 100); do (exec 3<>/dev/tcp/127.0.0.1/14330) 2>/dev/null && break; sleep 0.2; done
  fi
  fastcgi-mono-server4 /applications=/:"$site/" /socket=tcp:127.0.0.1:$fport \
    /logfile="$run/fastcgi.log" /loglevels=Standard > "$run/fastcgi.out" 2>&1 < /dev/null &
  echo $! > "$run/fastcgi.pid"
  cat > "$run/nginx.conf" <<EOF
user $(id -un) $(id -gn);
worker_processes 1;
pid $run/nginx.pid;
error_log $run/nginx-error.log;
events { worker_connections 256; }
http {
  include /etc/nginx/mime.types;
  access_log $run/nginx-access.log;
  client_max_body_size 50m;
  client_body_temp_path $run/tmp/body;
  fastcgi_temp_path $run/tmp/fastcgi;
  proxy_temp_path $run/tmp/proxy;
  uwsgi_temp_path $run/tmp/uwsgi;
  scgi_temp_path $run/tmp/scgi;
  server {
    listen 127.0.0.1:$port;
    rewrite ^/$ /index.aspx last;
    root $site;
    location / {
      include /etc/nginx/fastcgi_params;
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_param PATH_INFO "";
      fastcgi_pass 127.0.0.1:$fport;
    }
  }
}
EOF
  nginx -p "$run" -c "$run/nginx.conf" -e "$run/nginx-error.log"
  for _ in $(seq 180); do
    [ "$(curl -s -o /dev/null -w '%{http_code}' http://127.0.0.1:$port/test.aspx)" = 200 ] &&
      { echo "site: http://127.0.0.1:$port/index.aspx (logs in run/)"; return 0; }
    sleep 1
  done
  echo "site did not answer; see run/*.log" >&2; tail -n 20 "$run"/*.log "$run/fastcgi.out" >&2; return 1
}

case "$1" in
  start) start ;;
  serve) serve ;;
  stop) stop ;;
  test)
    start || { stop; exit 1; }
    rc=0; rm -f "$run/test.log"
    for t in Business.Tests ShiTiBLL.Tests; do
      SITE_URL=http://127.0.0.1:$port/ dotnet test "$root/tests/$t" 2>&1 | tee -a "$run/test.log"
      [ "${PIPESTATUS[0]}" = 0 ] || rc=1
    done
    stop
    # one closing line for both projects
    grep -o 'Failed: *[0-9]*, Passed: *[0-9]*' "$run/test.log" | tr -dc '0-9,\n' |
      awk -F, '{f+=$1; p+=$2} END {print p " passed, " f " failed"}'
    rm -f "$run/test.log"; exit $rc ;;
  *) echo "usage: $0 start|stop|test" >&2; exit 2 ;;
esac
