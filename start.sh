#!/usr/bin/env bash
# Builds the site and starts, on 127.0.0.1, what it needs: PostgreSQL with the schema, maildev (SMTP),
# fastcgi-mono-server4 and nginx. Logs and mail go to .run/.
set -e
cd "$(dirname "$0")"
root=$PWD
run=$root/.run
mkdir -p "$run/mail" src/App_JScript
[ -d node_modules/maildev ] || npm install
cp node_modules/jquery/jquery.min.js src/App_JScript/jquery-1.9.1.min.js
dotnet build src/App.vbproj

# PostgreSQL: Debian's cluster, a role and database for the site, the schema loaded once.
pg_ctlcluster 15 main status > /dev/null || pg_ctlcluster 15 main start
if ! su postgres -c "psql -lqt" | grep -qw accessrequests; then
    su postgres -c "psql -c \"CREATE ROLE app LOGIN PASSWORD 'app'\"; createdb -O app accessrequests"
    PGPASSWORD=app psql -q -h 127.0.0.1 -U app -d accessrequests -f schema.sql
fi

# Stop what an earlier start left running, then start the mail server and the web host.
pkill -f "nginx -c .*/.run/nginx.conf" || true
pkill -f "maildev --ip 127.0.0.1" || true
pkill -f fastcgi-mono-server4 || true
sleep 1
nohup node_modules/.bin/maildev --ip 127.0.0.1 --smtp 1025 --web 1080 --mail-directory "$run/mail" > "$run/maildev.log" 2>&1 &
nohup fastcgi-mono-server4 /applications=/:"$root/src" /socket=tcp:127.0.0.1:9000 > "$run/fastcgi.log" 2>&1 &
cat > "$run/nginx.conf" <<CONF
pid $run/nginx.pid;
error_log $run/nginx-error.log;
events {}
http {
    access_log off;
    server {
        listen 127.0.0.1:8080;
        root $root/src;
        location / {
            fastcgi_pass 127.0.0.1:9000;
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
        }
    }
}
CONF
nginx -c "$run/nginx.conf"

page=http://127.0.0.1:8080/passwords/shared/accessrequestdenied.aspx
for i in $(seq 60); do
    [ "$(curl -s -o /dev/null -w '%{http_code}' "$page")" = 302 ] && break
    sleep 2
done
echo "Site started: $page?AccessRequestID=N (sign in first: http://127.0.0.1:8080/signin.ashx?UserName=NAME)"
