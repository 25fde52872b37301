#!/usr/bin/env bash
# ./run.sh start [port]: installs what the page needs, builds it, makes the database if missing and serves src/.
# ./run.sh test: the same against a copy of src/ with a fresh database on a port of its own, then the tests.
set -euo pipefail
cd "$(dirname "$0")"
top=$PWD

setup() {
    if ! command -v fastcgi-mono-server4 >/dev/null || ! command -v nginx >/dev/null || ! command -v sqlite3 >/dev/null; then
        apt-get update
        DEBIAN_FRONTEND=noninteractive apt-get install -y mono-complete mono-fastcgi-server4 nginx-light sqlite3
    fi
    (cd src && npm ci --no-audit --no-fund)
    dotnet build src/App.vbproj -nologo -v q
}

makedb() { # $1: the database file
    if [ ! -f "$1" ]; then
        cat src/App_Data/Schema.sql stubs/SampleData.sql | sqlite3 "$1"
    fi
}

serve() { # $1: web root, $2: port, $3: FastCGI port, $4: folder for nginx's files
    cat > "$4/nginx.conf" <<CONF
daemon off;
pid $4/nginx.pid;
error_log $4/nginx.log;
events {}
http {
    access_log off;
    include /etc/nginx/mime.types;
    server {
        listen 127.0.0.1:$2;
        root $1;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_pass 127.0.0.1:$3;
        }
    }
}
CONF
    PATH="$top/stubs:$PATH" fastcgi-mono-server4 --applications=/:"$1" --socket=tcp:127.0.0.1:"$3" > "$4/fastcgi.log" 2>&1 &
    pids="$!"
    nginx -c "$4/nginx.conf" &
    pids="$pids $!"
    trap 'kill $pids 2>/dev/null || true' EXIT
    for _ in $(seq 1 60); do
        curl -s -o /dev/null "http://127.0.0.1:$2/Login.aspx" && return 0
        sleep 1
    done
    echo "the server did not answer on port $2" >&2
    return 1
}

case "${1:-}" in
start)
    port=${2:-8080}
    setup
    makedb src/App_Data/Laundry.db
    mkdir -p /tmp/laundry-server
    serve "$top/src" "$port" $((port + 1000)) /tmp/laundry-server
    echo "Open http://127.0.0.1:$port/Laundry/UniformRequestList.aspx (sign in with hospital code H01); Ctrl+C stops it."
    wait
    ;;
test)
    setup
    work=$(mktemp -d)
    cp -r src "$work/www"
    rm -f "$work/www/App_Data/"*.db "$work/www/App_Data/"*.txt
    makedb "$work/www/App_Data/Laundry.db"
    serve "$work/www" 8091 9091 "$work"
    LAUNDRY_URL=http://127.0.0.1:8091 dotnet test tests/Laundry.Tests.vbproj -nologo
    ;;
*)
    echo "usage: ./run.sh start [port] | ./run.sh test" >&2
    exit 2
    ;;
esac
