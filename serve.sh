#!/bin/bash
# Serves the four sample sites on 127.0.0.1:PORT (default 8080), each its own application,
# through fastcgi-mono-server4 behind nginx; builds first when a site's App.dll is missing or
# older than its sources. Stays in the foreground; ends both servers when it ends.
set -e
PORT=${1:-8080}
ROOT=$(cd "$(dirname "$0")" && pwd)
SITES="001_PlexityHide 002_Sample2 003_MainSample 004_PlexityHide"
for s in $SITES; do
  dll=$ROOT/$s/src/bin/App.dll
  if [ ! -f "$dll" ] || [ -n "$(find "$ROOT/$s/src" "$ROOT/stubs" -name '*.vb' -newer "$dll" -o -name '*.vbproj' -newer "$dll")" ]; then BUILD=1; fi
done
[ -z "$BUILD" ] || dotnet build "$ROOT/Samples.slnx" -v q -nologo
TMP=$(mktemp -d)
APPS=
for s in $SITES; do APPS="$APPS${APPS:+,}/$s:$ROOT/$s/src"; done
cat > "$TMP/nginx.conf" <<CONF
daemon off;
$([ "$(id -u)" = 0 ] && echo 'user root;')
worker_processes 1;
pid $TMP/nginx.pid;
error_log $TMP/nginx-error.log;
events {}
http {
  access_log $TMP/nginx-access.log;
  client_body_temp_path $TMP/body;
  fastcgi_temp_path $TMP/fastcgi;
  proxy_temp_path $TMP/proxy;
  uwsgi_temp_path $TMP/uwsgi;
  scgi_temp_path $TMP/scgi;
  server {
    listen 127.0.0.1:$PORT;
    root $ROOT;
    location / {
      include /etc/nginx/fastcgi.conf;
      fastcgi_pass unix:$TMP/fastcgi.sock;
    }
  }
}
CONF
fastcgi-mono-server4 --applications="$APPS" --socket=unix --filename="$TMP/fastcgi.sock" \
  --logfile="$TMP/fastcgi.log" --printlog=false > "$TMP/fastcgi.out" 2>&1 &
FCGI=$!
nginx -c "$TMP/nginx.conf" -p "$TMP" &
NGINX=$!
trap 'kill $NGINX $FCGI 2>/dev/null; wait; rm -rf "$TMP"' EXIT
trap 'exit 0' TERM INT
echo "Serving on http://127.0.0.1:$PORT/ (logs in $TMP)"
wait
