#!/usr/bin/env bash
# Starts (or with "stop", stops) the local HTTPS stand-in for updates.example, downloads.example,
# play.google.com and the ping host dropbox.com: a fresh self-signed certificate for those names,
# trusted by Mono (cert-sync), /etc/hosts entries pointing them at 127.0.0.1, and server.exe
# (stubs/server/server.vbproj) in the background.
# Env: STUB_SERVER_RUN   run folder (certificate, pid, log)  default /tmp/apkorganize-server
#      STUB_SERVER_WWW   folder served                       default stubs/server/www
#      STUB_SERVER_CATEGORIES  package=CATEGORY_CODE file    default stubs/server/categories.txt
#      STUB_SERVER_BIN   build output folder                 default $STUB_SERVER_RUN/bin
set -euo pipefail
here="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
run="${STUB_SERVER_RUN:-/tmp/apkorganize-server}"
bin="${STUB_SERVER_BIN:-$run/bin}"
names=(updates.example downloads.example play.google.com dropbox.com)
mkdir -p "$run"

stop() {
  if [ -f "$run/server.pid" ]; then
    pid="$(cat "$run/server.pid")"
    if kill -0 "$pid" 2>/dev/null; then kill "$pid"; fi
    rm -f "$run/server.pid"
  fi
}

if [ "${1:-}" = "stop" ]; then stop; exit 0; fi
stop

# Certificate for the four names, made anew at every start.
openssl req -x509 -newkey rsa:2048 -nodes -days 30 -subj "/CN=updates.example" \
  -addext "subjectAltName=DNS:updates.example,DNS:downloads.example,DNS:play.google.com,DNS:dropbox.com" \
  -addext "basicConstraints=critical,CA:TRUE" \
  -keyout "$run/server.key" -out "$run/server.crt" 2>/dev/null
openssl pkcs12 -export -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1 -passout pass: -inkey "$run/server.key" -in "$run/server.crt" -out "$run/server.pfx"
# Mono's trust store: the system one (as root), else the user's.
cert-sync --user "$run/server.crt" >/dev/null

# Host names -> this machine (once).
for n in "${names[@]}"; do
  grep -qE "^127\.0\.0\.1[[:space:]]+$n\$" /etc/hosts || echo "127.0.0.1 $n" >> /etc/hosts
done

exe="$bin/server.exe"
if [ ! -f "$exe" ] || [ -n "$(find "$here" -maxdepth 1 -name '*.vb*' -newer "$exe")" ]; then
  dotnet build "$here/server.vbproj" -v q -nologo --artifacts-path "$run/art" >"$run/build.log" 2>&1 || { cat "$run/build.log"; exit 1; }
  mkdir -p "$bin" && cp "$run/art/bin/server/debug/server.exe" "$bin/"
fi

STUB_SERVER_WWW="${STUB_SERVER_WWW:-$here/www}" STUB_SERVER_CATEGORIES="${STUB_SERVER_CATEGORIES:-$here/categories.txt}" \
STUB_SERVER_PFX="$run/server.pfx" STUB_SERVER_PFX_PASSWORD="" \
  nohup mono "$exe" >"$run/server.log" 2>&1 &
echo $! > "$run/server.pid"
# Ready when the port answers.
for _ in $(seq 50); do
  if (exec 3<>/dev/tcp/127.0.0.1/443) 2>/dev/null; then echo "server: started (pid $(cat "$run/server.pid"))"; exit 0; fi
  kill -0 "$(cat "$run/server.pid")" 2>/dev/null || { cat "$run/server.log"; exit 1; }
  sleep 0.2
done
echo "server: not answering on 443" >&2; cat "$run/server.log" >&2; exit 1
