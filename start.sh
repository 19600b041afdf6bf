#!/usr/bin/env bash
# Starts one program as its users would, under Xvfb with MONO_IOMAP=all:
#   ./start.sh pnupdate | ProjectNotify | Notify | ErrorReportExample [arguments...]
#   ./start.sh webhost   (only the web host stand-in, in the background)
# Set DISPLAY to use a running X server instead of a new Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
prog=${1:?program name}; shift
# Web host stand-in (stubs/WebHost): the code's host names point at 127.0.0.1, Mono trusts its self-signed
# certificate, and it serves stubs/WebHost/www on ports 80 and 443 in the background (pid in webhost.pid).
web=stubs/WebHost
for h in www.lanlevel.example www.lanlevel.com www.updates.example; do
  grep -q "[[:space:]]$h\$" /etc/hosts || echo "127.0.0.1 $h" >>/etc/hosts
done
if [ ! -f $web/cert/webhost.pfx ]; then
  mkdir -p $web/cert
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj /CN=www.lanlevel.example \
    -addext "subjectAltName=DNS:www.lanlevel.example,DNS:www.lanlevel.com,DNS:www.updates.example" \
    -keyout $web/cert/webhost.key -out $web/cert/webhost.crt 2>/dev/null
  openssl pkcs12 -export -passout pass:webhost -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1 \
    -inkey $web/cert/webhost.key -in $web/cert/webhost.crt -out $web/cert/webhost.pfx
fi
cert-sync --quiet --user $web/cert/webhost.crt
if ! (exec 3<>/dev/tcp/127.0.0.1/443) 2>/dev/null; then
  [ -f $web/bin/Debug/WebHost.exe ] || ./build.sh
  nohup mono $web/bin/Debug/WebHost.exe </dev/null >$web/webhost.log 2>&1 &
  echo $! >$web/webhost.pid
  for i in $(seq 50); do (exec 3<>/dev/tcp/127.0.0.1/443) 2>/dev/null && break; sleep 0.2; done
fi
case "$prog" in
  pnupdate) exe=003_AutoUpdate/src/bin/Debug/pnupdate.exe ;;
  Notify) exe=002_ProjectNotify/src/bin/Debug/Notify.exe ;;
  webhost) exit 0 ;;
  ErrorReportExample) exe=001_ErrorReporting/example/bin/Debug/ErrorReportExample.exe
    # The installer writes the registration key that the report dialog reads; an empty one stands in for it.
    reg=~/.mono/registry/CurrentUser/software/lanlevel/registration
    [ -f $reg/values.xml ] || { mkdir -p $reg; echo '<values/>' >$reg/values.xml; } ;;
  *) echo "unknown program: $prog" >&2; exit 2 ;;
esac
[ -f "$exe" ] || ./build.sh
cd "$(dirname "$exe")"
if [ -n "${DISPLAY:-}" ]; then exec mono "$(basename "$exe")" "$@"; fi
exec xvfb-run -a -s "-screen 0 1280x1024x24" mono "$(basename "$exe")" "$@"
