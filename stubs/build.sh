#!/bin/bash
# Builds every stand-in project in stubs/ into stubs/out (console stand-ins for cmd.exe, adb.exe, aapt.exe,
# arp.exe, FastPush.exe, ...) and the Android framework stand-in used by make-apk.sh.
set -e
stubs="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
mkdir -p "$stubs/out"
for proj in "$stubs"/*/*.vbproj; do
  grep -q "<OutputType>Exe</OutputType>" "$proj" || continue   # libraries (NUnrar) are built by the program itself
  dotnet build "$proj" -c Release -o "$stubs/out" -v q -nologo >/tmp/stub-build.$$.log 2>&1 || { cat /tmp/stub-build.$$.log; rm -f /tmp/stub-build.$$.log; exit 1; }
done
rm -f /tmp/stub-build.$$.log
aapt package -f -x -M "$stubs/android/AndroidManifest.xml" -S "$stubs/android/res" -F "$stubs/out/android-framework.apk" >/dev/null
