#!/usr/bin/env bash
# Installs what is missing (chromium for the browser test among it), sets up the database, builds, and serves the site on http://127.0.0.1:8080.
set -euo pipefail
cd "$(dirname "$0")/.."
root=$(pwd)

need=""
for p in mono-devel mono-fastcgi-server4 nginx-light postgresql curl chromium chromium-driver; do
    dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null
fi

# The database: role and database cas, with the schema and seed of db/ when it is new.
for i in $(seq 10); do
    read -r version cluster status <<<"$(pg_lsclusters -h | awk 'NR == 1 {print $1, $2, $4}')"
    [[ "$status" == online* ]] && break
    # A machine started from a snapshot keeps the socket lock of a server that no longer runs, and
    # PostgreSQL refuses to start while that PID is taken; a server still shutting down needs a moment.
    rm -f /var/run/postgresql/.s.PGSQL.*.lock
    pg_ctlcluster "$version" "$cluster" start || sleep 3
done
psql_postgres() { su postgres -c "psql -qtAc \"$1\""; }
[ "$(psql_postgres "SELECT 1 FROM pg_roles WHERE rolname = 'cas'")" = 1 ] || psql_postgres "CREATE ROLE cas LOGIN PASSWORD 'cas'"
if [ "$(psql_postgres "SELECT 1 FROM pg_database WHERE datname = 'cas'")" != 1 ]; then
    psql_postgres "CREATE DATABASE cas OWNER cas"
    PGPASSWORD=cas psql -q -h 127.0.0.1 -U cas -d cas -v ON_ERROR_STOP=1 -f db/schema.sql -f db/seed.sql
fi

# jQuery and jQuery UI from npm, where the page loads them, with the theme where the page links it.
npm install --no-audit --no-fund --silent
mkdir -p src/js src/jqueryui/css/cupertino
cp node_modules/jquery/dist/jquery.min.js src/js/
# The package's jquery-ui.js opens with a CommonJS require of jquery; the browser has jQuery as a global.
sed 1d node_modules/jquery-ui/jquery-ui.js >src/js/jquery-ui.js
cp -r node_modules/jquery-ui/themes/cupertino/images src/jqueryui/css/cupertino/
cp node_modules/jquery-ui/themes/cupertino/jquery-ui.css src/jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css

dotnet build -nologo -v q src/App.vbproj
dotnet build -nologo -v q stubs/SignIn.vbproj

# fastcgi-mono-server4 reads web.config only at start, so both servers are started anew each time, found by
# their command lines rather than by pid files, whose PIDs a machine started from a snapshot gives to others.
pkill -f 'fastcgi-mono-server4.exe /applications=/:.* /socket=tcp:127.0.0.1:9000' && sleep 1
pkill -f 'nginx -p .* -c scripts/nginx.conf' && sleep 1
setsid nohup fastcgi-mono-server4 /applications=/:"$root/src" /socket=tcp:127.0.0.1:9000 >/tmp/cas-fastcgi.log 2>&1 &
nginx -p "$root/" -c scripts/nginx.conf

page="http://127.0.0.1:8080/NS/CrossVisitEntry.aspx?Pt_No=P1001&IpNo=IP2026001&AdmitDate=10/12/2026&DoCode=D001"
for i in $(seq 60); do
    curl -s -o /dev/null -w '%{http_code}' "$page" | grep -q 302 && break
    sleep 2
done
echo "Sign in at the stand-in, then the page: $page"
