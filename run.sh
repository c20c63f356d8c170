#!/bin/bash
# bash run.sh: builds and starts Easy View Downloader; bash run.sh test: builds it and runs its tests.
# Installs Mono, Xvfb, curl and OpenSSL from Debian's packages where they are missing; uses Xvfb where there is no DISPLAY.
# Both serve the stand-in download site (stubs/) on a local port, over TLS with a certificate made here for the vendor's
# host name and trusted only by Mono runs that take stubs/tls as XDG_CONFIG_HOME; they wait for the site's first answer
# and point http_proxy at it.
set -e
cd "$(dirname "$0")"
[ "$(id -u)" = 0 ] || sudo=sudo
command -v mono >/dev/null && command -v xvfb-run >/dev/null && command -v curl >/dev/null && command -v openssl >/dev/null ||
  { $sudo apt-get update -qq && DEBIAN_FRONTEND=noninteractive $sudo apt-get install -y -qq mono-complete xvfb curl openssl >/dev/null; }
if [ "$1" = test ]; then main=tests run="dotnet test --no-build tests"; else main=src run="mono src/bin/Debug/net48/EasyViewDownloader.exe"; fi
for project in $main stubs/Server stubs/Setup; do dotnet build -nologo -v q $project; done
port=${PORT:-8765} tls=$PWD/stubs/tls host=www.software-vendor.example
[ -f $tls/site.pfx ] || { mkdir -p $tls && openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj /CN=$host \
  -addext subjectAltName=DNS:$host -addext basicConstraints=critical,CA:FALSE -keyout $tls/site.key -out $tls/site.pem 2>/dev/null &&
  openssl pkcs12 -export -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1 -passout pass: -inkey $tls/site.key \
  -in $tls/site.pem -out $tls/site.pfx && XDG_CONFIG_HOME=$tls cert-sync --quiet --user $tls/site.pem; }
mono stubs/Server/bin/Debug/net48/Server.exe stubs/site $port $tls/site.pfx & trap "kill $!" EXIT
export http_proxy=http://127.0.0.1:$port https_proxy=http://127.0.0.1:$port XDG_CONFIG_HOME=$tls
until curl -sfo /dev/null --cacert $tls/site.pem https://$host/DL_files/EasyView/1/EasyView_1_Setup.exe; do sleep 0.2; done
[ -n "$DISPLAY" ] || run="xvfb-run -a $run"
$run
