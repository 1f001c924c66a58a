#!/usr/bin/env bash
# Usage: ./serve.sh FOLDER PORT
# Builds the project in FOLDER, then serves FOLDER as an ASP.NET application on
# http://127.0.0.1:PORT/ (fastcgi-mono-server4 on PORT+1000 behind nginx) until it is stopped.
set -eu
[ $# -eq 2 ] || { echo "usage: $0 FOLDER PORT" >&2; exit 2; }
app=$(cd "$1" && pwd)
port=$2
fcgi=$((port + 1000))
dotnet build "$app" -nologo -v q

run=$(mktemp -d)
cat > "$run/nginx.conf" <<EOF
daemon off;
pid $run/nginx.pid;
error_log $run/error.log;
events {}
http {
  access_log off;
  server {
    listen 127.0.0.1:$port;
    root $app;
    location = / {
      index WebForm1.aspx;
    }
    location / {
      fastcgi_pass 127.0.0.1:$fcgi;
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
    }
  }
}
EOF

pids=
trap 'kill $pids 2>/dev/null; wait; rm -rf "$run"' EXIT
trap 'exit 0' INT TERM
fastcgi-mono-server4 /applications=/:"$app" /socket=tcp:127.0.0.1:$fcgi &
pids="$pids $!"
nginx -c "$run/nginx.conf" &
pids="$pids $!"
echo "serving $app on http://127.0.0.1:$port/"
wait -n
