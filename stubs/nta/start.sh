#!/usr/bin/env bash
# Stand-in for www.nta.go.jp, which these machines cannot reach: Debian's nginx serves
# stubs/nta/www over https on 127.0.0.1:443, and /etc/hosts points www.nta.go.jp at it, so the
# program's own URLs stay as they are. Run it as root; it restarts a running stand-in cleanly.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
mkdir -p "$here/tls" "$here/run"
if [ ! -f "$here/tls/cert.pem" ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=www.nta.go.jp" \
    -addext "subjectAltName=DNS:www.nta.go.jp" -keyout "$here/tls/key.pem" -out "$here/tls/cert.pem" 2>/dev/null
fi
if ! cmp -s "$here/tls/cert.pem" /usr/local/share/ca-certificates/nta-stand-in.crt; then
  cp "$here/tls/cert.pem" /usr/local/share/ca-certificates/nta-stand-in.crt
  update-ca-certificates >/dev/null 2>&1
  cert-sync /etc/ssl/certs/ca-certificates.crt >/dev/null
fi
grep -q "www.nta.go.jp" /etc/hosts || echo "127.0.0.1 www.nta.go.jp" >> /etc/hosts
# Each category's index page has a fixed date: its Last-Modified names the release folder.
while read -r dir date; do
  touch -d "$date" "$here/www/law/shitsugi/$dir/01.htm"
done <<'DATES'
shotoku 2023-05-15 12:00 UTC
gensen 2023-04-03 12:00 UTC
joto 2022-12-01 12:00 UTC
sozoku 2023-02-10 12:00 UTC
hyoka 2019-04-22 12:00 UTC
hojin 2023-06-30 12:00 UTC
shohi 2019-05-10 12:00 UTC
inshi 2018-07-02 12:00 UTC
hotei 2023-03-01 12:00 UTC
DATES
cat > "$here/run/nginx.conf" <<CONF
user root;
daemon on;
pid $here/run/nginx.pid;
error_log $here/run/error.log;
events {}
http {
  include /etc/nginx/mime.types;
  access_log off;
  server {
    listen 127.0.0.1:443 ssl;
    server_name www.nta.go.jp;
    ssl_certificate $here/tls/cert.pem;
    ssl_certificate_key $here/tls/key.pem;
    root $here/www;
  }
}
CONF
if [ -f "$here/run/nginx.pid" ] && kill "$(cat "$here/run/nginx.pid")" 2>/dev/null; then
  while [ -f "$here/run/nginx.pid" ]; do sleep 0.2; done
fi
nginx -c "$here/run/nginx.conf"
