#!/usr/bin/env bash
# Builds the site and serves it at http://127.0.0.1:8080 (nginx, with fastcgi-mono-server4 on 127.0.0.1:8081),
# with a fresh PostgreSQL cluster on 127.0.0.1:55432 that holds db/schema.sql and db/sample.sql.
#   bash run.sh         serves it until Ctrl-C
#   bash run.sh test    runs the tests against it
# Either way it stops all it started.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src/App.vbproj -nologo -v q
work=$(mktemp -d)
pgbin=$(ls -d /usr/lib/postgresql/*/bin | tail -n 1)
pg=""
if [ "$(id -u)" = 0 ]; then pg="runuser -u postgres --"; chmod 755 "$work"; chown postgres "$work"; fi
trap 'kill $(jobs -p) 2>/dev/null; wait; [ ! -f "$work/pg/postmaster.pid" ] || $pg "$pgbin/pg_ctl" -D "$work/pg" -m fast stop > /dev/null; rm -rf "$work"' EXIT

$pg "$pgbin/initdb" -D "$work/pg" -U postgres -A trust > /dev/null
$pg "$pgbin/pg_ctl" -D "$work/pg" -l "$work/pg.log" -w -o "-p 55432 -k $work -c listen_addresses=127.0.0.1" start > /dev/null
psql="psql -h 127.0.0.1 -p 55432 -U postgres -v ON_ERROR_STOP=1 -q"
$psql -c "CREATE DATABASE passwords"
$psql -d passwords -f db/schema.sql -f db/sample.sql

mkdir "$work/nginx"
cat > "$work/nginx.conf" <<CONF
daemon off;
pid $work/nginx.pid;
error_log stderr;
events {}
http {
  access_log off;
  client_body_temp_path $work/nginx; fastcgi_temp_path $work/nginx; proxy_temp_path $work/nginx; uwsgi_temp_path $work/nginx; scgi_temp_path $work/nginx;
  server {
    listen 127.0.0.1:8080;
    root $PWD/site;
    auth_basic "Passwords";
    auth_basic_user_file $PWD/stubs/htpasswd;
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
  curl -sf -u alice:password -o /dev/null http://127.0.0.1:8080/App_Themes/stylesheet-8000.css && break
  sleep 1
done

if [ "${1:-}" = test ]; then
  dotnet build tests/Tests.vbproj -nologo -v q
  mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/nunit.consolerunner/3.22.0/tools/nunit3-console.exe tests/bin/Debug/net48/Tests.dll --inprocess --noresult
else
  echo "Serving http://127.0.0.1:8080/passwords/shared/requestaccesspopup.aspx?PasswordListID=1 (sign in as alice, password: password); Ctrl-C stops it."
  wait
fi
