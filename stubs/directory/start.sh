#!/bin/bash
# Stand-in for the Active Directory domain controller: starts Debian's slapd with the sample
# domain corp.example on ldaps://127.0.0.1:636/ only. Usage: start.sh STATE_DIR (run as root).
# Does nothing when a slapd already answers there; otherwise loads sample.ldif afresh.
set -e
HERE="$(cd "$(dirname "$0")" && pwd)"
STATE="${1:?usage: start.sh STATE_DIR}"
mkdir -p "$STATE" && STATE="$(cd "$STATE" && pwd)"
URI=ldaps://127.0.0.1:636/

if LDAPTLS_REQCERT=never ldapsearch -H $URI -x -s base -b "" -o nettimeout=3 namingContexts >/dev/null 2>&1; then
  exit 0
fi

# A throwaway CA and a server certificate for 127.0.0.1 (Novell's SslStream matches the
# connect name against subjectAltName and takes only what Mono's store trusts). Each CA gets its
# own name: Mono's store files a CA under its name's hash, and cert-sync, adding a new CA and
# removing an older one of the same name, deletes that one file.
if [ ! -f "$STATE/server.crt" ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=corp.example test CA $(date +%s%N)" \
    -keyout "$STATE/ca.key" -out "$STATE/ca.crt" 2>/dev/null
  openssl req -newkey rsa:2048 -nodes -subj "/CN=127.0.0.1" \
    -keyout "$STATE/server.key" -out "$STATE/server.csr" 2>/dev/null
  printf 'subjectAltName=DNS:127.0.0.1,IP:127.0.0.1,DNS:localhost\nextendedKeyUsage=serverAuth\n' > "$STATE/server.ext"
  openssl x509 -req -in "$STATE/server.csr" -CA "$STATE/ca.crt" -CAkey "$STATE/ca.key" -CAcreateserial \
    -days 3650 -extfile "$STATE/server.ext" -out "$STATE/server.crt" 2>/dev/null
fi
# cert-sync makes Mono's machine store match the bundle it is given: give it the system's CAs too.
cat /etc/ssl/certs/ca-certificates.crt "$STATE/ca.crt" > "$STATE/mono-bundle.crt"
cert-sync --quiet "$STATE/mono-bundle.crt"

sed -e "s|@STATE@|$STATE|g" -e "s|@HERE@|$HERE|g" "$HERE/slapd.conf" > "$STATE/slapd.conf"
rm -rf "$STATE/db" && mkdir -p "$STATE/db"
slapadd -q -f "$STATE/slapd.conf" -l "$HERE/sample.ldif"
slapd -f "$STATE/slapd.conf" -h $URI

for i in $(seq 1 50); do
  if LDAPTLS_CACERT="$STATE/ca.crt" ldapsearch -H $URI -x -s base -b "" -o nettimeout=3 namingContexts >/dev/null 2>&1; then
    exit 0
  fi
  sleep 0.2
done
echo "start.sh: slapd does not answer on $URI" >&2
exit 1
