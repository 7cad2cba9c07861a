#!/bin/bash
# Serves the site on 127.0.0.1:$PORT (default 8080): fastcgi-mono-server4 on 127.0.0.1:$FASTCGI_PORT
# (default PORT+1) behind nginx. SITE (default src/ beside this script) is the web application root;
# its database App_Data/travel.db is created from App_Data/schema.sql when missing.
# Stopping this script (Ctrl-C, TERM) stops both servers.
set -e
SITE=$(realpath "${SITE:-$(dirname "$0")/src}")
PORT=${PORT:-8080}
FASTCGI_PORT=${FASTCGI_PORT:-$((PORT + 1))}
[ -f "$SITE/App_Data/travel.db" ] || sqlite3 "$SITE/App_Data/travel.db" < "$SITE/App_Data/schema.sql"
RUN=$(mktemp -d)
cat > "$RUN/nginx.conf" <<EOF
pid $RUN/nginx.pid;
error_log $RUN/error.log;
events {}
http {
  access_log off;
  server {
    listen 127.0.0.1:$PORT;
    location / {
      include /etc/nginx/fastcgi_params;
      fastcgi_param SCRIPT_FILENAME $SITE\$fastcgi_script_name;
      fastcgi_param PATH_INFO "";
      fastcgi_pass 127.0.0.1:$FASTCGI_PORT;
    }
  }
}
EOF
fastcgi-mono-server4 /applications=/:"$SITE" /socket=tcp:127.0.0.1:$FASTCGI_PORT &
MONO=$!
nginx -c "$RUN/nginx.conf" -g 'daemon off;' &
NGINX=$!
trap 'kill $MONO $NGINX 2>/dev/null; rm -rf "$RUN"' EXIT
trap 'exit' INT TERM
wait
