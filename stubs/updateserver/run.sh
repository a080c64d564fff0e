#!/usr/bin/env bash
# Launcher of the update server's stand-in (stubs/updateserver): sets the machine up so that the program's own update
# URL (https://updates.example/...) reaches server.py on this machine, then starts it in the foreground (Ctrl+C stops it).
# - makes a local CA and a certificate for updates.example signed by it (kept in $UPDATESERVER_DIR for later runs);
# - has the machine trust that CA: the system CA bundle (update-ca-certificates), whose Mono hook runs cert-sync
#   into Mono's machine cert store (/usr/share/.mono), which Mono checks server certificates against;
# - points updates.example at 127.0.0.1 in /etc/hosts.
# Needs root, openssl, python3, ca-certificates and ca-certificates-mono (cert-sync).
# Usage: bash stubs/updateserver/run.sh VERSION [--wrong-echo]     e.g. VERSION 2.0.0.0 (newer) or 1.0.0.0 (the same)
set -euo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
host=updates.example
dir="${UPDATESERVER_DIR:-${TMPDIR:-/tmp}/app-updateserver}"
mkdir -p "$dir"
cd "$dir"

if [ ! -f ca.crt ] || [ ! -f ca.key ]; then
    openssl req -x509 -newkey rsa:2048 -nodes -days 825 -subj "/CN=Update server stand-in CA" \
        -addext "basicConstraints=critical,CA:TRUE" -addext "keyUsage=critical,keyCertSign,cRLSign" \
        -keyout ca.key -out ca.crt 2>/dev/null
    rm -f server.crt
fi
if [ ! -f server.crt ] || [ ! -f server.key ]; then
    openssl req -newkey rsa:2048 -nodes -subj "/CN=$host" -keyout server.key -out server.csr 2>/dev/null
    printf 'subjectAltName=DNS:%s\nbasicConstraints=CA:FALSE\nkeyUsage=digitalSignature,keyEncipherment\nextendedKeyUsage=serverAuth\n' "$host" > server.ext
    openssl x509 -req -in server.csr -CA ca.crt -CAkey ca.key -CAcreateserial -days 825 -extfile server.ext -out server.crt 2>/dev/null
fi

trusted=/usr/local/share/ca-certificates/app-update-standin.crt
if ! cmp -s ca.crt "$trusted"; then
    cp ca.crt "$trusted"
    update-ca-certificates >/dev/null
    # without Debian's Mono hook, import into Mono's store directly
    [ -x /etc/ca-certificates/update.d/mono-keystore ] || cert-sync /etc/ssl/certs/ca-certificates.crt >/dev/null
fi

grep -qE "^127\.0\.0\.1[[:space:]]+$host\$" /etc/hosts || echo "127.0.0.1 $host" >> /etc/hosts

exec python3 "$here/server.py" "$@" --cert server.crt --key server.key
