#!/bin/bash
# Builds the Patient Search page and serves src/ with fastcgi-mono-server4 behind nginx on
# 127.0.0.1, port $PORT (8080 unless set), with the FastCGI server on port $PORT + 1000.
#   ./run.sh        starts the site, making the database from its .sql file when it is missing
#   ./run.sh test   starts it on port $PORT (8090 unless set) with a fresh database, runs the
#                   tests against it and stops it again
set -e
cd "$(dirname "$0")"
root=$PWD
db=src/App_Data/PatientSearch.db
if [ "$1" = test ]; then PORT=${PORT:-8090}; rm -f $db; else PORT=${PORT:-8080}; fi
run=$root/.run/$PORT
mkdir -p $run
dotnet build src/App.vbproj -nologo -v q
[ -f $db ] || sqlite3 $db < src/App_Data/PatientSearch.sql

cat > $run/nginx.conf <<CONF
daemon off;
pid $run/nginx.pid;
error_log $run/nginx.log;
events {}
http {
    access_log off;
    client_body_temp_path $run/body;
    fastcgi_temp_path $run/fastcgi;
    proxy_temp_path $run/proxy;
    uwsgi_temp_path $run/uwsgi;
    scgi_temp_path $run/scgi;
    server {
        listen 127.0.0.1:$PORT;
        root $root/src;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_pass 127.0.0.1:$((PORT + 1000));
        }
    }
}
CONF
PATH=$root/stubs:$PATH fastcgi-mono-server4 /applications=/:$root/src /socket=tcp:127.0.0.1:$((PORT + 1000)) \
    > $run/mono.log 2>&1 &
mono=$!
nginx -e $run/nginx.log -c $run/nginx.conf >> $run/nginx.log 2>&1 &
pids="$mono $!"
url=http://127.0.0.1:$PORT/PatientSearch.aspx
# The first request compiles the page's markup.
for i in $(seq 120); do curl -sf -o /dev/null $url && break; sleep 1; done

if [ "$1" = test ]; then
    trap "kill $pids" EXIT
    PATIENT_SEARCH_URL=$url dotnet test tests/Tests.vbproj -nologo
else
    echo "Patient Search: $url"
    echo "Stop the servers with: kill $pids"
fi
