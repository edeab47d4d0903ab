#!/usr/bin/env bash
# Builds everything and serves the three sites on 127.0.0.1:${PORT:-8080} until interrupted.
set -euo pipefail
cd "$(dirname "$0")/.."
port=${PORT:-8080}
bash scripts/build.sh
trap 'bash scripts/serve.sh stop' EXIT
trap 'exit 0' INT TERM
bash scripts/serve.sh start "$port"
base=http://127.0.0.1:$port
cat <<URLS
Serving on $base (Ctrl-C stops):
  001: $base/001/   front page $base/001/WebForm1.aspx
  002: $base/002/   front page $base/002/Programming/NeedDataSource/Default.aspx
  003: $base/003/   front page $base/003/Client/ClientSideEvents/DefaultCS.aspx
URLS
while sleep 1; do :; done
