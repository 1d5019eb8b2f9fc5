#!/bin/bash
# Lays out a phone for the adb stand-in (stubs/adb/Adb.vb describes the layout).
#   new-phone.sh PHONE_HOME SERIAL MODEL [WIFI-ADDRESS]
# Without WIFI-ADDRESS the phone is on USB; with it (e.g. 127.0.0.1:5555) it is on Wi-Fi only and
# "adb connect WIFI-ADDRESS" reaches it; a mac= line in phone.conf gives the arp stand-in its MAC address.
# Environment: MANUFACTURER (default Generic), ROOT=no for a production phone (no su, adbd not root).
set -e
[ $# -ge 3 ] || { echo "usage: $0 PHONE_HOME SERIAL MODEL [WIFI-ADDRESS]" >&2; exit 1; }
p="$1/$2"
mkdir -p "$p/fs/sdcard/Download" "$p/fs/sdcard/Android" "$p/fs/data/app" "$p/fs/data/data" "$p/fs/data/local/tmp" \
  "$p/fs/data/system" "$p/fs/system/xbin"
printf 'ro.product.model=%s\nro.product.manufacturer=%s\nro.build.version.release=4.4.2\n' "$3" "${MANUFACTURER:-Generic}" > "$p/fs/system/build.prop"
[ -f "$p/fs/data/system/packages.xml" ] || printf "<?xml version='1.0' encoding='utf-8' standalone='yes' ?>\n<packages>\n</packages>\n" > "$p/fs/data/system/packages.xml"
{
  if [ -n "$4" ]; then echo "usb=no"; echo "wifi=$4"; echo "mac=02:00:$(printf %s "$2" | md5sum | sed 's/\(..\)\(..\)\(..\)\(..\).*/\1:\2:\3:\4/')"; else echo "usb=yes"; fi
  if [ "${ROOT:-yes}" = no ]; then echo "root=no"; else echo "root=yes"; fi
} > "$p/phone.conf"
if [ "${ROOT:-yes}" = no ]; then rm -f "$p/fs/system/xbin/su"; else : > "$p/fs/system/xbin/su"; fi
