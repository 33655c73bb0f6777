#!/usr/bin/env bash
# Builds the refund page and serves src/ on 127.0.0.1: Debian's mono-fastcgi-server4 runs the
# ASP.NET application, Debian's nginx-light passes requests to it.
# Usage: ./host.sh start | stop     (PORT, default 8080, is the address's port)
set -euo pipefail
cd "$(dirname "$0")"
top=$PWD
PORT=${PORT:-8080}
FCGI_PORT=${FCGI_PORT:-$((PORT + 1000))}
state=$top/.host/$PORT

stop() {
  for name in nginx fastcgi; do
    if [ -f "$state/$name.pid" ]; then kill "$(cat "$state/$name.pid")" 2>/dev/null || true; rm -f "$state/$name.pid"; fi
  done
}

case "${1:-start}" in
start)
  stop
  [ -d src/node_modules/jquery ] || npm install --prefix src --no-audit --no-fund >/dev/null
  dotnet build src/App.vbproj -nologo -v q
  mkdir -p "$state"
  cat > "$state/nginx.conf" <<EOF
worker_processes 1;
pid $state/nginx.pid;
error_log $state/nginx-error.log;
events {}
http {
  access_log off;
  client_body_temp_path $state/body;
  fastcgi_temp_path $state/fastcgi;
  proxy_temp_path $state/proxy;
  uwsgi_temp_path $state/uwsgi;
  scgi_temp_path $state/scgi;
  server {
    listen 127.0.0.1:$PORT;
    root $top/src;
    location / {
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_pass 127.0.0.1:$FCGI_PORT;
    }
  }
}
EOF
  MONO_IOMAP=all setsid fastcgi-mono-server4 /applications=/:"$top/src" /socket=tcp:127.0.0.1:"$FCGI_PORT" \
    > "$state/fastcgi.log" 2>&1 < /dev/null &
  echo $! > "$state/fastcgi.pid"
  nginx -c "$state/nginx.conf"
  url=http://127.0.0.1:$PORT/Billing/LabBillRefund.aspx
  for _ in $(seq 60); do
    case "$(curl -s -o /dev/null -w "%{http_code}" "$url")" in 2??|3??) break ;; esac
    sleep 1
  done
  echo "$url"
  ;;
stop) stop ;;
*) echo "usage: $0 start|stop" >&2; exit 2 ;;
esac
