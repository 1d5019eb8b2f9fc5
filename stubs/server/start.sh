#!/usr/bin/env bash
# Starts (or with "stop", stops) the local HTTPS stand-in for updates.example, downloads.example,
# play.google.com and the ping host dropbox.com: a fresh self-signed certificate for those names,
# trusted by Mono (cert-sync), /etc/hosts entries pointing them at 127.0.0.1, and server.exe
# (stubs/server/server.vbproj) in the background.
# Env: STUB_SERVER_RUN   run folder (certificate, pid, log, www: the copy served)  default /tmp/apkorganize-server
#      STUB_SERVER_WWW   folder copied to $STUB_SERVER_RUN/www at start           default stubs/server/www
#      STUB_SERVER_CATEGORIES  package=CATEGORY_CODE lines                       default stubs/server/categories.txt
set -euo pipefail
here="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
run="${STUB_SERVER_RUN:-/tmp/apkorganize-server}"
names=(updates.example downloads.example play.google.com dropbox.com)
mkdir -p "$run"

stop() {
  if [ -f "$run/server.pid" ]; then
    pid="$(cat "$run/server.pid")"
    if kill -0 "$pid" 2>/dev/null; then kill "$pid"; fi
    while kill -0 "$pid" 2>/dev/null; do sleep 0.1; done
    rm -f "$run/server.pid"
  fi
}

if [ "${1:-}" = "stop" ]; then stop; exit 0; fi
stop

# Certificate for the four names, made at the first start and kept in the run folder (its own subject, so
# that cert-sync's store keeps one file per certificate).
if [ ! -f "$run/server.pfx" ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 365 -subj "/CN=apkOrganize server stand-in $(date +%s%N)" \
    -addext "subjectAltName=DNS:updates.example,DNS:downloads.example,DNS:play.google.com,DNS:dropbox.com" \
    -addext "basicConstraints=critical,CA:TRUE" \
    -keyout "$run/server.key" -out "$run/server.crt" 2>/dev/null
  # Mono's TLS reads PKCS#12 only with the older ciphers.
  openssl pkcs12 -export -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1 -passout pass: \
    -inkey "$run/server.key" -in "$run/server.crt" -out "$run/server.pfx"
fi
# Trusted in the user's Mono store (~/.config/.mono): Mono programs run with this HOME trust it. (cert-sync
# without --user would make the machine store hold this one certificate only, dropping the system's.)
cert-sync --user "$run/server.crt" >/dev/null

# Host names -> this machine (once).
for n in "${names[@]}"; do
  grep -qE "^127\.0\.0\.1[[:space:]]+$n\$" /etc/hosts || echo "127.0.0.1 $n" >> /etc/hosts
done

# Built with the other stand-ins into stubs/out by stubs/build.sh; built here when missing or older.
exe="$here/../out/server.exe"
if [ ! -f "$exe" ] || [ -n "$(find "$here" -maxdepth 1 -name '*.vb*' -newer "$exe")" ]; then
  dotnet build "$here/server.vbproj" -c Release -o "$here/../out" -v q -nologo >"$run/build.log" 2>&1 || { cat "$run/build.log"; exit 1; }
fi

# Served from a copy in the run folder, which tests may change.
rm -rf "$run/www" && cp -r "${STUB_SERVER_WWW:-$here/www}" "$run/www"
STUB_SERVER_WWW="$run/www" STUB_SERVER_CATEGORIES="${STUB_SERVER_CATEGORIES:-$here/categories.txt}" \
STUB_SERVER_PFX="$run/server.pfx" STUB_SERVER_PFX_PASSWORD="" \
  nohup mono "$exe" >"$run/server.log" 2>&1 &
echo $! > "$run/server.pid"
# Ready when it says it listens.
for _ in $(seq 100); do
  if grep -q "^server: https://" "$run/server.log"; then echo "server: started (pid $(cat "$run/server.pid"))"; exit 0; fi
  kill -0 "$(cat "$run/server.pid")" 2>/dev/null || { cat "$run/server.log"; exit 1; }
  sleep 0.2
done
echo "server: not answering on 443" >&2; cat "$run/server.log" >&2; exit 1
