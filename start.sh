#!/usr/bin/env bash
# Starts apkOrganize as its users start it, on Mono (under Xvfb where no display is set), with the
# stand-ins of stubs/ in place: see README.md.
set -euo pipefail
root="$(cd "$(dirname "$0")" && pwd)"
cd "$root"
source stubs/env.sh
# A first start gets one stand-in phone on USB.
[ -d "$PHONE_HOME" ] || bash stubs/adb/new-phone.sh "$PHONE_HOME" 0123456789ABCDEF "Stand-in Phone"
dotnet build src/ApkOrganize.vbproj -c Release -v q -nologo
exe="$root/src/bin/Release/net48/apkOrganize.exe"
if [ -z "${DISPLAY:-}" ]; then exec xvfb-run -a mono "$exe" "$@"; else exec mono "$exe" "$@"; fi
