#!/usr/bin/env bash
# Builds the site and serves it at http://127.0.0.1:$PORT/ (8080 by default) until stopped.
# "./run.sh test" serves it only while the tests in tests/ run.
set -e
cd "$(dirname "$0")"
PORT=${PORT:-8080}
dotnet build src
work=$(mktemp -d)
trap 'kill $(jobs -p) 2>/dev/null; wait; rm -rf "$work"' EXIT
cat > "$work/nginx.conf" <<CONF
daemon off;
pid $work/nginx.pid;
error_log $work/error.log;
events {}
http {
    access_log off;
    client_body_temp_path $work;
    fastcgi_temp_path $work;
    server {
        listen 127.0.0.1:$PORT;
        root $PWD/src;
        index Default.aspx;
        location / {
            fastcgi_pass 127.0.0.1:$((PORT + 1));
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
        }
    }
}
CONF
fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:$((PORT + 1)) &
nginx -c "$work/nginx.conf" &
echo "Serving http://127.0.0.1:$PORT/"
if [ "$1" = test ]; then
    for i in $(seq 120); do curl -sf -o /dev/null "http://127.0.0.1:$PORT/" && break; sleep 1; done
    PORT=$PORT dotnet test tests
else
    wait -n
fi
