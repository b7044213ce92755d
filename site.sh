#!/usr/bin/env bash
# Builds the clinic site and serves it on loopback: nginx-light in front of fastcgi-mono-server4.
#   bash site.sh build             npm packages and stand-ins copied into src/, then src/bin/App.dll
#   bash site.sh start [PORT]      build, then serve src/ at http://127.0.0.1:PORT (8080); Ctrl-C stops
#   bash site.sh serve ROOT PORT   serve a built web root (the tests serve a copy of src/)
#   bash site.sh test              build, then run every test
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)

build() {
  cd "$here"
  [ -d node_modules/jquery.fancybox ] || npm ci --no-audit --no-fund
  local n=node_modules w=src
  mkdir -p $w/js/mylibs $w/css $w/privado/source
  cp $n/jquery/tmp/jquery.js $w/js/jquery-1.8.2.min.js
  cp $n/jquery-ui-dist/jquery-ui.min.js $w/js/jquery-ui-1.8.24.custom.min.js
  cp $n/jquery-ui-dist/jquery-ui.min.css $w/css/jquery-ui-1.8.24.custom.css
  cp -r $n/jquery-ui-dist/images $w/css/
  cp $n/jgrowl/jquery.jgrowl.min.js $w/js/mylibs/jquery.notifications.js
  cp $n/jgrowl/jquery.jgrowl.min.css $w/css/notifications.css
  cp -r $n/jquery.fancybox/source/. $w/privado/source/
  cp stubs/sexyalertbox.js $w/js/sexyalertbox.v1.2.jquery.js
  cp stubs/webcam.js $w/js/webcam.js
  dotnet build src/App.vbproj -nologo -v q
}

serve() {
  local root port run
  root=$(cd "$1" && pwd); port=$2; run=$(mktemp -d)
  trap 'kill $(jobs -p) 2>/dev/null; wait; rm -rf "$run"' EXIT
  trap 'exit 0' INT TERM
  fastcgi-mono-server4 /applications=/:"$root"/ /socket=tcp:127.0.0.1:$((port + 1)) >"$run/mono.log" 2>&1 &
  cat >"$run/nginx.conf" <<CONF
worker_processes 1;
error_log $run/error.log;
pid $run/nginx.pid;
events { worker_connections 64; }
http {
  access_log off;
  client_body_temp_path $run/body;
  fastcgi_temp_path $run/fastcgi;
  proxy_temp_path $run/proxy;
  uwsgi_temp_path $run/uwsgi;
  scgi_temp_path $run/scgi;
  client_max_body_size 10m;
  server {
    listen 127.0.0.1:$port;
    root $root;
    location / {
      include /etc/nginx/fastcgi_params;
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_param PATH_INFO "";
      fastcgi_pass 127.0.0.1:$((port + 1));
    }
  }
}
CONF
  nginx -c "$run/nginx.conf" -p "$run" -g 'daemon off; user root;' &
  echo "http://127.0.0.1:$port/privado/paciente.aspx"
  wait
}

case "${1:-start}" in
  build) build ;;
  start) build; serve "$here/src" "${2:-8080}" ;;
  serve) serve "$2" "$3" ;;
  test) build; dotnet test "$here/tests" -nologo ;;
  *) echo "usage: bash site.sh build|start [PORT]|serve ROOT PORT|test" >&2; exit 2 ;;
esac
