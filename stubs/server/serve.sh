#!/usr/bin/env bash
# Stand-in for the update servers that the launcher calls at fixed https URLs
# (updates.example and launcher-host.example): Debian's nginx serves the folder given
# as the first argument over HTTPS on 127.0.0.1:443, with a local CA that the system
# and Mono trust and /etc/hosts entries that point both names at this machine.
# Run as root; it stops a server that it started before.
set -eu
root=$(readlink -f "${1:?usage: serve.sh FOLDER}")
state=/tmp/rhlauncher-server
mkdir -p "$state" "$root"
cd "$state"
if [ ! -f site.pem ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=RHLauncher stand-in CA" \
    -keyout ca.key -out ca.pem 2>/dev/null
  openssl req -newkey rsa:2048 -nodes -subj "/CN=updates.example" -keyout site.key -out site.csr 2>/dev/null
  printf 'subjectAltName=DNS:updates.example,DNS:launcher-host.example\n' > site.ext
  openssl x509 -req -in site.csr -CA ca.pem -CAkey ca.key -CAcreateserial -days 3650 \
    -extfile site.ext -out site.pem 2>/dev/null
fi
if ! cmp -s ca.pem /usr/local/share/ca-certificates/rhlauncher-stand-in.crt; then
  cp ca.pem /usr/local/share/ca-certificates/rhlauncher-stand-in.crt
  update-ca-certificates >/dev/null 2>&1
  cert-sync --quiet /etc/ssl/certs/ca-certificates.crt
fi
grep -q ' updates.example' /etc/hosts || echo '127.0.0.1 updates.example launcher-host.example' >> /etc/hosts
cat > nginx.conf <<CONF
user root;
pid $state/nginx.pid;
error_log $state/error.log;
events {}
http {
    access_log $state/access.log;
    default_type text/plain;
    server {
        listen 127.0.0.1:443 ssl;
        ssl_certificate $state/site.pem;
        ssl_certificate_key $state/site.key;
        root $root;
    }
}
CONF
[ -f nginx.pid ] && nginx -c "$state/nginx.conf" -s stop 2>/dev/null && sleep 0.5
nginx -c "$state/nginx.conf"
