#!/bin/bash
# Stand-in tooling: makes small test APKs (and the helper APK) with Debian's aapt, never downloaded.
#   make-apk.sh OUT.apk PACKAGE LABEL VERSIONNAME VERSIONCODE [PERMISSION ...]
#   make-apk.sh OUT.apk MANIFEST.xml        (a ready manifest, e.g. stubs/helper/AndroidManifest.xml)
# The APK has a launchable activity .MainActivity and a tiny icon; the label is a string resource
# (default and -en). The framework stand-in (stubs/android) is built first if needed.
set -e
here="$(cd "$(dirname "$0")" && pwd)"
fw="$here/out/android-framework.apk"
out="$1"
if [ ! -f "$fw" ]; then
  mkdir -p "$here/out"
  aapt package -f -x -M "$here/android/AndroidManifest.xml" -S "$here/android/res" -F "$fw" >/dev/null
fi
tmp="$(mktemp -d)"
trap 'rm -rf "$tmp"' EXIT
mkdir -p "$tmp/res/drawable"
echo iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mNkYPhfDwAChwGA60e6kgAAAABJRU5ErkJggg== | base64 -d > "$tmp/res/drawable/icon.png"
xml() { local s="${1//&/\&amp;}"; s="${s//</\&lt;}"; s="${s//>/\&gt;}"; s="${s//\"/\&quot;}"; printf '%s' "$s"; }
if [ $# -eq 2 ]; then
  cp "$2" "$tmp/AndroidManifest.xml"
else
  pkg="$2"; label="$3"; vname="$4"; vcode="$5"; shift 5
  res() { local s; s="$(xml "$label")"; s="${s//\\/\\\\}"; s="${s//\'/\\\'}"
    mkdir -p "$tmp/res/$1"; printf '<resources><string name="app_name">%s</string></resources>\n' "$s" > "$tmp/res/$1/strings.xml"; }
  res values; res values-en
  {
    printf '<manifest xmlns:android="http://schemas.android.com/apk/res/android" package="%s" android:versionCode="%s" android:versionName="%s">\n' "$(xml "$pkg")" "$(xml "$vcode")" "$(xml "$vname")"
    printf '  <uses-sdk android:minSdkVersion="8" android:targetSdkVersion="19" />\n'
    for p in "$@"; do printf '  <uses-permission android:name="%s" />\n' "$(xml "$p")"; done
    printf '  <application android:label="@string/app_name" android:icon="@drawable/icon">\n'
    printf '    <activity android:name=".MainActivity" android:label="@string/app_name">\n'
    printf '      <intent-filter><action android:name="android.intent.action.MAIN" /><category android:name="android.intent.category.LAUNCHER" /></intent-filter>\n'
    printf '    </activity>\n  </application>\n</manifest>\n'
  } > "$tmp/AndroidManifest.xml"
fi
mkdir -p "$(dirname "$out")"
rm -f "$out"
aapt package -f -M "$tmp/AndroidManifest.xml" -S "$tmp/res" -I "$fw" -F "$out" >/dev/null
