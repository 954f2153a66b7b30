#!/bin/bash
# serve-tls.sh PORT
# Serves TLS on 127.0.0.1:443 in front of the server stand-in (stubs/ServerStandIn) listening on
# http://127.0.0.1:PORT, because Test Remote Connection asks for https://<host from ATSOCKET1?>/...
# with no port. Runs until stopped (TERM, INT or HUP), then undoes everything it did.
#
# For the run it makes a self-signed certificate for 127.0.0.1 (subjectAltName IP:127.0.0.1) in a
# temp dir, and has Mono trust it: Mono's TLS (btls) trusts the PEM files named <subject hash>.0 in
# the user's store, ${XDG_CONFIG_HOME:-~/.config}/.mono/new-certs/Trust. The file is removed on exit.
# Needs openssl, socat, and the right to listen on port 443 (root here).
port="${1:?usage: serve-tls.sh PORT (the HTTP port of the server stand-in)}"
if (exec 3<>/dev/tcp/127.0.0.1/443) 2>/dev/null; then
    echo "serve-tls: 127.0.0.1:443 is already in use" >&2
    exit 1
fi

dir=$(mktemp -d)
trust="${XDG_CONFIG_HOME:-$HOME/.config}/.mono/new-certs/Trust"
openssl req -x509 -newkey rsa:2048 -nodes -days 2 -subj "/O=ServerStandIn $$/CN=127.0.0.1" \
    -addext subjectAltName=IP:127.0.0.1 -keyout "$dir/key.pem" -out "$dir/cert.pem" 2>/dev/null \
    || { echo "serve-tls: openssl could not make a certificate" >&2; rm -rf "$dir"; exit 1; }
trusted="$trust/$(openssl x509 -in "$dir/cert.pem" -noout -subject_hash).0"
made_trust=
[ -d "$trust" ] || made_trust=1
mkdir -p "$trust"
cp "$dir/cert.pem" "$trusted"

socat_pid=
cleanup() {
    [ -n "$socat_pid" ] && kill "$socat_pid" 2>/dev/null
    rm -f "$trusted"
    [ -n "$made_trust" ] && rmdir "$trust" "$(dirname "$trust")" 2>/dev/null
    rm -rf "$dir"
}
trap cleanup EXIT
trap 'exit 0' TERM INT HUP

socat OPENSSL-LISTEN:443,bind=127.0.0.1,reuseaddr,fork,cert="$dir/cert.pem",key="$dir/key.pem",verify=0 \
    TCP:127.0.0.1:"$port" 2>/dev/null &
socat_pid=$!
for i in $(seq 50); do
    (exec 3<>/dev/tcp/127.0.0.1/443) 2>/dev/null && break
    kill -0 "$socat_pid" 2>/dev/null || { echo "serve-tls: socat could not listen on 127.0.0.1:443" >&2; exit 1; }
    sleep 0.1
done
echo "serve-tls: https://127.0.0.1/ -> http://127.0.0.1:$port/ (certificate trusted by Mono for this run)"
wait "$socat_pid"
