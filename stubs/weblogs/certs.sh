#!/usr/bin/env bash
# Makes the web stand-in's certificates (once) in the folder given: a CA, and a server
# certificate for the hosts that JT_Linker calls over https, signed by that CA; then adds the CA
# to Mono's trust stores of this user beside the certificates already there, so that the program
# trusts the stand-in: certmgr -add for the X509Store one, and for the one that Mono's TLS (btls)
# reads, a PEM file named by the CA's subject hash, as Mono names them.
set -euo pipefail
dir="$1"
mkdir -p "$dir"
cd "$dir"
if [ ! -f server.pfx ]; then
  # Each CA gets its own name, so that the trust store takes it beside any earlier one.
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=JT_Linker weblogs stand-in CA $(date +%s%N)" \
    -keyout ca.key -out ca.crt 2>/dev/null
  openssl req -newkey rsa:2048 -nodes -subj "/CN=www.eqsl.cc" -keyout server.key -out server.csr 2>/dev/null
  printf 'subjectAltName=DNS:www.eqsl.cc,DNS:lotw.arrl.org,DNS:clublog.org,DNS:www.hrdlog.net,DNS:robot.hrdlog.net\nextendedKeyUsage=serverAuth\n' > server.ext
  openssl x509 -req -in server.csr -CA ca.crt -CAkey ca.key -CAcreateserial -days 3650 -extfile server.ext -out server.crt 2>/dev/null
  openssl pkcs12 -export -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1 -inkey server.key -in server.crt -certfile ca.crt -passout pass: -out server.pfx
fi
certmgr -add -c Trust ca.crt >/dev/null
store="${XDG_CONFIG_HOME:-$HOME/.config}/.mono/new-certs/Trust"
mkdir -p "$store"
cp ca.crt "$store/$(openssl x509 -subject_hash -noout -in ca.crt).0"
