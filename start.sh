#!/usr/bin/env bash
# Builds the site and serves it on http://127.0.0.1:$PORT (8080 unless set) until stopped:
# mono-fastcgi-server4 behind nginx. SITE is the folder served: src/ unless set; another folder gets
# a copy of src/ without its database and uploaded images, where its own newer files stay.
set -e
ROOT=$(cd "$(dirname "$0")" && pwd)
PORT=${PORT:-8080}
SITE=${SITE:-$ROOT/src}
for project in src/App.vbproj stubs/Logon/Logon.vbproj; do
    dotnet build "$ROOT/$project" -nologo -v q
done
if [ "$SITE" != "$ROOT/src" ]; then
    mkdir -p "$SITE"
    tar -C "$ROOT/src" --exclude=./obj --exclude='*.db' --exclude=./images/lookupimages --exclude=./mobile -cf - . | tar -C "$SITE" --keep-newer-files -xf -
fi
mkdir -p "$SITE/images/lookupimages" "$SITE/mobile/images/lookupimages"
[ -f "$SITE/App_Data/app.db" ] || sqlite3 "$SITE/App_Data/app.db" < "$ROOT/src/App_Data/schema.sql"

RUN=$(mktemp -d)
cat > "$RUN/nginx.conf" <<CONF
daemon off;
user root;
pid $RUN/nginx.pid;
error_log stderr;
events {}
http {
    access_log off;
    client_body_temp_path $RUN;
    fastcgi_temp_path $RUN;
    client_max_body_size 10m;
    server {
        listen 127.0.0.1:$PORT;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME $SITE\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
            fastcgi_pass unix:$RUN/fastcgi.socket;
        }
    }
}
CONF
trap 'kill $(jobs -p) 2>/dev/null; rm -rf "$RUN"' EXIT
trap 'exit' INT TERM
MONO_IOMAP=all fastcgi-mono-server4 /applications=/:"$SITE" /socket=unix:"$RUN/fastcgi.socket" &
nginx -c "$RUN/nginx.conf" &
echo "Serving $SITE on http://127.0.0.1:$PORT/"
wait -n
