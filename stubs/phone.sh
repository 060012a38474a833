#!/bin/sh
# Stand-in for the phone: a folder that holds the phone's own paths, each one name here since under
# Mono a backslash is no separator (\Windows\StartUp\, \My Documents\Splashes and the default
# splash \Windows\welcomehead.<dpi>.png, a blank placeholder), and its registry (registry/, through
# MONO_REGISTRY_PATH). Lays out what is missing, never wiping what is there, and starts the built
# program in it with mono. Usage: sh stubs/phone.sh [folder] (default: phone/ in the checkout).
set -e
top=$(cd "$(dirname "$0")/.." && pwd)
phone=${1:-$top/phone}
mkdir -p "$phone/registry" "$phone/\\Windows\\StartUp\\" "$phone/\\My Documents\\Splashes"
cd "$phone"
phone=$(pwd)
[ -e "\\Windows\\welcomehead.96.png" ] || cp "$top/stubs/welcomehead.png" "\\Windows\\welcomehead.96.png"
MONO_REGISTRY_PATH="$phone/registry" exec mono "$top/src/bin/Debug/net48/SplScrnRndStg.exe"
