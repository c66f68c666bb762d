#!/usr/bin/env bash
# Creates (once) the self-signed certificate for CN=localhost that the mail relay stand-in
# (stubs/SmtpRelay) offers with STARTTLS, and makes Mono trust it, so that the program's
# SmtpClient with EnableSsl = True to host "localhost" accepts it.
# Usage (as root): scripts/cert.sh FOLDER   -> FOLDER/localhost.crt and FOLDER/localhost.key
set -euo pipefail

dir=${1:?usage: cert.sh FOLDER}
crt="$dir/localhost.crt"
key="$dir/localhost.key"
trusted=/usr/local/share/ca-certificates/smtp-relay-localhost.crt

mkdir -p "$dir"
if [ ! -s "$crt" ] || [ ! -s "$key" ]; then
    openssl req -x509 -newkey rsa:2048 -nodes -sha256 -days 3650 \
        -subj "/CN=localhost" -addext "subjectAltName=DNS:localhost" \
        -keyout "$key" -out "$crt" 2>/dev/null
    chmod 600 "$key"
fi

# Trust it system-wide, then copy the system bundle into Mono's own certificate store.
if ! cmp -s "$crt" "$trusted"; then
    mkdir -p "$(dirname "$trusted")"
    cp "$crt" "$trusted"
fi
update-ca-certificates >/dev/null
cert-sync --quiet /etc/ssl/certs/ca-certificates.crt >/dev/null
echo "certificate: $crt  key: $key  (trusted by Mono)"
