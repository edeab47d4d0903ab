#!/usr/bin/env bash
# Serves the three sites: fastcgi-mono-server4 behind an nginx of our own, both on 127.0.0.1.
#   scripts/serve.sh start PORT   starts both, waits until the sites answer, records the PIDs in .run/pids
#   scripts/serve.sh stop         ends exactly the processes recorded in .run/pids
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
run=$root/.run

stop() {
  [ -f "$run/pids" ] || return 0
  local pid
  for pid in $(cat "$run/pids"); do
    # only a process we started: its command line names this checkout
    if kill -0 "$pid" 2>/dev/null && tr '\0' ' ' <"/proc/$pid/cmdline" | grep -qF "$root"; then
      kill "$pid" 2>/dev/null || true
    fi
  done
  for pid in $(cat "$run/pids"); do
    for _ in $(seq 50); do kill -0 "$pid" 2>/dev/null || break; sleep 0.2; done
  done
  rm -f "$run/pids"
}

start() {
  local port=$1
  local fcgi
  fcgi=$(python3 -c 'import socket; s=socket.socket(); s.bind(("127.0.0.1", 0)); print(s.getsockname()[1])')
  stop
  mkdir -p "$run/tmp"
  cat >"$run/nginx.conf" <<CONF
daemon off;
worker_processes 1;
pid $run/nginx.pid;
error_log $run/nginx-error.log;
events { worker_connections 64; }
http {
  access_log off;
  client_body_temp_path $run/tmp/body;
  fastcgi_temp_path $run/tmp/fastcgi;
  proxy_temp_path $run/tmp/proxy;
  scgi_temp_path $run/tmp/scgi;
  uwsgi_temp_path $run/tmp/uwsgi;
  fastcgi_read_timeout 300s;
  server {
    listen 127.0.0.1:$port;
    root $root;
    location / {
      fastcgi_pass 127.0.0.1:$fcgi;
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
    }
  }
}
CONF
  MONO_IOMAP=all fastcgi-mono-server4 \
    "/applications=/001/:$root/001_Grid3xNET1VB/src,/002/:$root/002_TelerikGridExamplesVBNET/src,/003/:$root/003_TelerikGridExamplesCSharp/src" \
    "/socket=tcp:127.0.0.1:$fcgi" </dev/null >"$run/mono.log" 2>&1 &
  echo $! >"$run/pids"
  nginx -c "$run/nginx.conf" </dev/null >"$run/nginx.log" 2>&1 &
  echo $! >>"$run/pids"
  # the sites answer once a request to each gets past nginx (anything but a gateway error)
  local site code
  for site in 001 002 003; do
    for _ in $(seq 120); do
      code=$(curl -s -o /dev/null -w '%{http_code}' --max-time 120 "http://127.0.0.1:$port/$site/" || true)
      case $code in 000|502|503|504) sleep 1 ;; *) continue 2 ;; esac
    done
    echo "serve.sh: /$site/ does not answer on port $port (see $run/mono.log, $run/nginx-error.log)" >&2
    stop
    return 1
  done
}

case ${1:-} in
  start) start "${2:?usage: serve.sh start PORT}" ;;
  stop) stop ;;
  *) echo "usage: serve.sh start PORT | serve.sh stop" >&2; exit 2 ;;
esac
