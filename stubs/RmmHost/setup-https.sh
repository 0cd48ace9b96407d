#!/usr/bin/env bash
# Stand-in for the RMM host's web server certificate: a self-signed certificate for localhost,
# trusted by this machine (system and Mono stores) and given to Mono's HttpListener for port 443,
# where RmmHost server answers https://localhost/LabTech/callback.aspx.
# Usage: stubs/RmmHost/setup-https.sh   (as root)
set -euo pipefail
dir="${XDG_CONFIG_HOME:-$HOME/.config}/.mono/httplistener"
mkdir -p "$dir"
if [ ! -f "$dir/443.cer" ]; then
    tmp="$(mktemp -d)"
    openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=localhost" \
        -addext "subjectAltName=DNS:localhost" -keyout "$tmp/key.pem" -out "$tmp/cert.pem" 2>/dev/null
    openssl x509 -in "$tmp/cert.pem" -outform DER -out "$dir/443.cer"
    openssl rsa -in "$tmp/key.pem" -outform PVK -pvk-none -out "$dir/443.pvk" 2>/dev/null
    cp "$tmp/cert.pem" /usr/local/share/ca-certificates/rmmhost-localhost.crt
    update-ca-certificates >/dev/null 2>&1
    cert-sync --quiet /etc/ssl/certs/ca-certificates.crt >/dev/null 2>&1 || cert-sync /etc/ssl/certs/ca-certificates.crt >/dev/null
    rm -rf "$tmp"
fi
