#!/bin/bash
# bash run.sh: builds and starts Easy View Downloader; bash run.sh test: builds it and runs its tests.
# Installs Mono, Xvfb and curl from Debian's packages where they are missing; uses Xvfb where there is no DISPLAY.
# Both serve the stand-in download site (stubs/) on a local port, wait for its first answer, and point http_proxy at it.
set -e
cd "$(dirname "$0")"
[ "$(id -u)" = 0 ] || sudo=sudo
command -v mono >/dev/null && command -v xvfb-run >/dev/null && command -v curl >/dev/null ||
  { $sudo apt-get update -qq && DEBIAN_FRONTEND=noninteractive $sudo apt-get install -y -qq mono-complete xvfb curl >/dev/null; }
for project in src stubs/Server stubs/Setup ${1:+tests}; do dotnet build -nologo -v q $project; done
port=${PORT:-8765}
mono stubs/Server/bin/Debug/net48/Server.exe stubs/site $port & trap "kill $!" EXIT
export http_proxy=http://127.0.0.1:$port
until curl -sfo /dev/null http://www.software-vendor.example/DL_files/EasyView/1/EasyView_1_Setup.exe; do sleep 0.2; done
if [ "$1" = test ]; then run="dotnet test --no-build tests"; else run="mono src/bin/Debug/net48/EasyViewDownloader.exe"; fi
[ -n "$DISPLAY" ] || run="xvfb-run -a $run"
$run
