#!/usr/bin/env bash
# Builds the site (src/) and serves it on http://127.0.0.1:$PORT (8080 by default):
# Debian's fastcgi-mono-server4 runs the ASP.NET site, nginx passes it the requests and serves jQuery
# from Debian's libjs-jquery. Runs in the foreground; stop it with Ctrl+C.
set -eu
cd "$(dirname "$0")"
PORT=${PORT:-8080}
run=$PWD/run/$PORT
mkdir -p "$run/tmp"
dotnet build src/App.vbproj -nologo -v q
cat > "$run/nginx.conf" <<CONF
daemon off;
pid $run/nginx.pid;
error_log $run/nginx-error.log;
events {}
http {
  access_log off;
  client_body_temp_path $run/tmp/body;
  fastcgi_temp_path $run/tmp/fastcgi;
  proxy_temp_path $run/tmp/proxy;
  uwsgi_temp_path $run/tmp/uwsgi;
  scgi_temp_path $run/tmp/scgi;
  server {
    listen 127.0.0.1:$PORT;
    root $PWD/src;
    location /js/ { alias /usr/share/javascript/jquery/; }
    location / {
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_pass 127.0.0.1:$((PORT + 1000));
    }
  }
}
CONF
trap 'trap - EXIT; kill $(jobs -p) 2>/dev/null' EXIT INT TERM
fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:$((PORT + 1000)) &
nginx -c "$run/nginx.conf" &
echo "Serving http://127.0.0.1:$PORT/SignIn.aspx"
wait -n
