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
    # Mono writes a key part shorter than its full width with a leading zero byte, which its TLS then refuses: keep
    # only a key whose private exponent has 256 bytes and whose primes, exponents and coefficient have 128.
    until [ -f "$tmp/key.pem" ] && openssl rsa -in "$tmp/key.pem" -text -noout | awk '/^[a-zA-Z]/ {n = $1}
        /^ / {gsub(/[ :]/, ""); h[n] = h[n] $0} END {for (n in h) {sub(/^00/, "", h[n]); w = 256
        if (n == "privateExponent:" || n == "modulus:") w = 512; if (length(h[n]) != w) exit 1}}'; do
        openssl genrsa -out "$tmp/key.pem" 2048 2>/dev/null
    done
    openssl req -x509 -new -key "$tmp/key.pem" -days 3650 -subj "/CN=localhost" \
        -addext "subjectAltName=DNS:localhost" -out "$tmp/cert.pem" 2>/dev/null
    openssl x509 -in "$tmp/cert.pem" -outform DER -out "$dir/443.cer"
    openssl rsa -in "$tmp/key.pem" -outform PVK -pvk-none -out "$dir/443.pvk" 2>/dev/null
    cp "$tmp/cert.pem" /usr/local/share/ca-certificates/rmmhost-localhost.crt
    update-ca-certificates >/dev/null 2>&1
    cert-sync --quiet /etc/ssl/certs/ca-certificates.crt >/dev/null 2>&1 || cert-sync /etc/ssl/certs/ca-certificates.crt >/dev/null
    rm -rf "$tmp"
fi
