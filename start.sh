#!/usr/bin/env bash
# Builds the page, then starts MariaDB (with the schema), mono-fastcgi-server4 and nginx on 127.0.0.1.
set -e
cd "$(dirname "$0")"
dotnet build src/App.vbproj && dotnet build stubs/Stubs.vbproj
run=$PWD/.run
mkdir -p $run
pkill -f "$run|/:$PWD/src" && sleep 3 || true
[ -d $run/db ] || mariadb-install-db --user=root --datadir=$run/db >/dev/null
setsid mariadbd --user=root --datadir=$run/db --socket=$run/db.sock --port=3307 --bind-address=127.0.0.1 >$run/db.log 2>&1 &
for i in $(seq 30); do mariadb -S $run/db.sock -uroot -e '' 2>/dev/null && break; sleep 1; done
mariadb -S $run/db.sock -uroot -e "CREATE DATABASE IF NOT EXISTS emr; CREATE USER IF NOT EXISTS emr@'127.0.0.1' IDENTIFIED BY 'emr'; GRANT ALL ON emr.* TO emr@'127.0.0.1'"
mariadb -S $run/db.sock -uroot emr <src/App_Data/Menu.sql
setsid fastcgi-mono-server4 /applications=/:$PWD/src /socket=tcp:127.0.0.1:9000 >$run/fcgi.log 2>&1 &
cat >$run/nginx.conf <<EOF
daemon off; pid $run/nginx.pid; error_log $run/nginx.log;
events {}
http { access_log off; server { listen 127.0.0.1:8080; root $PWD/src; location /App_Data/ { deny all; } location / {
  include /etc/nginx/fastcgi_params; fastcgi_param PATH_INFO ""; fastcgi_pass 127.0.0.1:9000;
  fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name; } } }
EOF
setsid nginx -c $run/nginx.conf >/dev/null 2>&1 &
echo "Started: sign in at http://127.0.0.1:8080/Login.aspx?HoCode=HO1&UserCode=U1&UserName=Ann for http://127.0.0.1:8080/EMR/EMRReports.aspx"
