#!/usr/bin/env bash
# Lays the update servers' files in the folder given as the first argument, from small
# files made here: status "Aktif", client version 2 with Update_1.zip and Update_2.zip,
# FileFixed.zip with every game DLL that RohanOnline.vb names, the gateway 127.0.0.1,
# and the launcher version of src/RHLauncher.vbproj (so no self-update is offered).
set -eu
here=$(cd "$(dirname "$0")/../.." && pwd)
root=$(mkdir -p "$1" && cd "$1" && pwd)
tmp=$(mktemp -d)
mkdir -p "$root/GallaliaLauncher/status" "$root/GallaliaLauncher/Client" "$root/GallaliaLauncher/Update" \
  "$root/GallaliaLauncher/yume/started" "$root/GameLauncher/Version" "$root/GameLauncher/Launcher"
printf 'Aktif' > "$root/GallaliaLauncher/status/index.html"
printf '2' > "$root/GallaliaLauncher/Client/last_client_version.txt"
for n in 1 2; do
  mkdir -p "$tmp/$n/patch" && echo "patch $n" > "$tmp/$n/patch/Update_$n.txt"
  rm -f "$root/GallaliaLauncher/Update/Update_$n.zip"
  (cd "$tmp/$n" && zip -qr "$root/GallaliaLauncher/Update/Update_$n.zip" patch)
done
mkdir -p "$tmp/fixed/FileFixed"
for dll in $(grep -o '[A-Za-z0-9_.]*\.dll' "$here/src/RohanOnline.vb" | grep -vi '^kernel32' | sort -u); do
  echo "fixed $dll" > "$tmp/fixed/FileFixed/$dll"
done
rm -f "$root/GallaliaLauncher/yume/started/FileFixed.zip"
(cd "$tmp/fixed" && zip -qr "$root/GallaliaLauncher/yume/started/FileFixed.zip" FileFixed)
printf '127.0.0.1' > "$root/gateway-pick.php"
sed -n 's:.*<AssemblyVersion>\(.*\)</AssemblyVersion>.*:\1:p' "$here/src/RHLauncher.vbproj" | tr -d '\n' \
  > "$root/GameLauncher/Version/Launcher"
rm -rf "$tmp"
