#!/usr/bin/env bash
# Builds the site and serves it at http://127.0.0.1:8080 (nginx, with fastcgi-mono-server4 on 127.0.0.1:8081).
#   bash run.sh         serves it until Ctrl-C
#   bash run.sh test    runs the tests against it
# Either way it stops all it started.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src/App.vbproj -nologo -v q
work=$(mktemp -d)
trap 'kill $(jobs -p) 2>/dev/null; wait; rm -rf "$work"' EXIT

cat > "$work/nginx.conf" <<CONF
daemon off;
pid $work/nginx.pid;
error_log stderr;
events {}
http {
  access_log off;
  client_body_temp_path $work; fastcgi_temp_path $work; proxy_temp_path $work; uwsgi_temp_path $work; scgi_temp_path $work;
  server {
    listen 127.0.0.1:8080;
    root $PWD/site;
    location / {
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_pass 127.0.0.1:8081;
    }
  }
}
CONF
fastcgi-mono-server4 /applications=/:"$PWD/site" /socket=tcp:127.0.0.1:8081 > "$work/fastcgi.log" 2>&1 &
nginx -e stderr -c "$work/nginx.conf" &
for i in $(seq 60); do
  curl -sf -o /dev/null http://127.0.0.1:8080/App_Themes/stylesheet-8000.css && break
  sleep 1
done

if [ "${1:-}" = test ]; then
  dotnet build tests/Tests.vbproj -nologo -v q
  mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/nunit.consolerunner/3.22.0/tools/nunit3-console.exe tests/bin/Debug/net48/Tests.dll --inprocess --noresult
else
  echo "Serving http://127.0.0.1:8080/passwords/shared/requestaccesspopup.aspx; Ctrl-C stops it."
  wait
fi
