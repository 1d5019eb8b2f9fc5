# Sourced by start.sh and tests/run: builds the stand-ins in stubs/ and sets up the environment that
# ../shared/HOST.md describes (MONO_IOMAP, Windir=/C/Windows with the cmd and arp stand-ins in System32,
# UserProfile, the phone stand-in's folder PHONE_HOME, the local server stand-in).
stubs="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
bash "$stubs/build.sh"
mkdir -p /C/Windows/System32 /C/ProgramData
cp "$stubs"/out/*.exe "$stubs"/out/*.dll /C/Windows/System32/ 2>/dev/null || true
# Mono keeps the trailing backslash of ProcessStartInfo.WorkingDirectory (My.Settings.ADBpath ends in "\"),
# so the folder is also reachable under that name.
mkdir -p /C/ProgramData/ZENMEVEL/apkOrganize/ADB
ln -sfn ADB '/C/ProgramData/ZENMEVEL/apkOrganize/ADB\'
export MONO_IOMAP=all
export Windir=/C/Windows
export UserProfile="${UserProfile:-$HOME}"
export PHONE_HOME="${PHONE_HOME:-$UserProfile/phone}"
bash "$stubs/server/start.sh"
