#!/usr/bin/env bash
# ./run.sh test          builds the launcher, its stand-ins and tests/, and runs the tests.
# ./run.sh start [GAME]  builds them, lays the game folder GAME (default /tmp/rhlauncher/game)
#                        and starts the launcher there as a user does, against the update-server
#                        stand-in serving /tmp/rhlauncher/www (laid by stubs/server/data.sh once).
# Both run as root (the server stand-in edits /etc/hosts and the trusted CAs) and start Xvfb
# where there is no X display.
set -eu
here=$(cd "$(dirname "$0")" && pwd)
work=/tmp/rhlauncher
mkdir -p "$work"
build() {
  gcc -shared -fPIC -O2 -Wall -o "$work/libprofile.so" "$here/stubs/kernel32/profile.c"
  for project in "$@"; do
    dotnet build -c Release -nologo -v q "$here/$project" > "$work/build.log" || { cat "$work/build.log"; exit 1; }
  done
}
display() {
  if [ -z "${DISPLAY:-}" ]; then
    Xvfb :77 -screen 0 1600x900x24 >/dev/null 2>&1 &
    export DISPLAY=:77
    sleep 1
  fi
}
launcher() {  # runs a Mono program with the kernel32 stand-in and backslash paths
  env MONO_IOMAP=all LD_PRELOAD="$work/libprofile.so" mono "$@"
}
case "${1:-}" in
  test)
    build src stubs/client tests
    rm -rf "$work/test-www" && bash "$here/stubs/server/data.sh" "$work/test-www"
    bash "$here/stubs/server/serve.sh" "$work/test-www"
    display
    out="$here/tests/bin/Release/net48"
    cp "$here"/stubs/client/bin/Release/net48/Recorder.exe "$out/"
    cp "${NUGET_PACKAGES:-${HOME:-/root}/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net472/* "$out/"
    cd "$out"
    RHLAUNCHER_WWW="$work/test-www" launcher xunit.console.exe RHLauncher.Tests.dll -parallel none -noshadow -noappdomain
    ;;
  start)
    build src stubs/client
    game=$(mkdir -p "${2:-$work/game}" && cd "${2:-$work/game}" && pwd)
    cp -r "$here"/src/bin/Release/net48/* "$game/"
    for name in Gallalia-Client.exe PBConfig.exe; do
      cp "$here/stubs/client/bin/Release/net48/Recorder.exe" "$game/$name"
    done
    [ -d "$work/www" ] || bash "$here/stubs/server/data.sh" "$work/www"
    bash "$here/stubs/server/serve.sh" "$work/www"
    display
    cd "$game"
    launcher Gallalia-Launcher.exe
    ;;
  *) echo "usage: ./run.sh test | ./run.sh start [GAME]"; exit 2 ;;
esac
