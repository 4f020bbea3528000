#!/bin/sh
# Makes a fresh self-signed certificate for the stand-in SMTP server and installs
# it as trusted on this machine (system store and, through its hook, Mono's).
# Usage (as root): cert.sh DIR   -> DIR/smtp.pfx (empty password), DIR/smtp.crt, DIR/smtp.key
set -e
dir=${1:?usage: cert.sh DIR}
mkdir -p "$dir"
# a new subject each time, so the trust store files it as a new certificate
openssl req -x509 -newkey rsa:2048 -sha256 -nodes -days 30 \
  -keyout "$dir/smtp.key" -out "$dir/smtp.crt" \
  -subj "/O=SMTP stand-in $(date +%Y%m%d%H%M%S%N)/CN=localhost" \
  -addext "subjectAltName=DNS:localhost,DNS:127.0.0.1,IP:127.0.0.1" \
  -addext "basicConstraints=critical,CA:TRUE" \
  -addext "keyUsage=critical,digitalSignature,keyEncipherment,keyCertSign" \
  -addext "extendedKeyUsage=serverAuth" 2>/dev/null
openssl pkcs12 -export -passout pass: -inkey "$dir/smtp.key" -in "$dir/smtp.crt" -out "$dir/smtp.pfx"
cp "$dir/smtp.crt" /usr/local/share/ca-certificates/smtp-stand-in.crt
update-ca-certificates >/dev/null
