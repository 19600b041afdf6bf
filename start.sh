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
# certificate (one per machine, in its machine store), and it serves stubs/WebHost/www on ports 80 and 443 in the background.
web=stubs/WebHost cert=${XDG_CONFIG_HOME:-$HOME/.config}/webhost-stand-in
hosts="www.lanlevel.example www.lanlevel.com www.updates.example downloads.example"
for h in $hosts; do
  grep -q "[[:space:]]$h\$" /etc/hosts || echo "127.0.0.1 $h" >>/etc/hosts
done
# A certificate without one of the names is made anew; a web host still showing the old one stops.
san=$(openssl x509 -in $cert/webhost.crt -noout -ext subjectAltName 2>/dev/null || true)
if [[ $san != *DNS:downloads.example* ]]; then
  mkdir -p $cert
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=www.lanlevel.example/O=web host stand-in $(date +%s)" \
    -addext "subjectAltName=$(echo DNS:$hosts | sed 's/ /,DNS:/g')" \
    -keyout $cert/webhost.key -out $cert/webhost.crt 2>/dev/null
  openssl pkcs12 -export -passout pass:webhost -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1 \
    -inkey $cert/webhost.key -in $cert/webhost.crt -out $cert/webhost.pfx
  pkill -f "mono $web/bin/Debug/WebHost.exe" && sleep 1 || true
fi
cert-sync --quiet $cert/webhost.crt
exec 9>$web/webhost.lock; flock 9   # one start at a time
if ! (exec 3<>/dev/tcp/127.0.0.1/443) 2>/dev/null; then
  [ -f $web/bin/Debug/WebHost.exe ] || ./build.sh
  nohup mono $web/bin/Debug/WebHost.exe </dev/null >$web/webhost.log 2>&1 9>&- &
  echo $! >$web/webhost.pid
  for i in $(seq 50); do (exec 3<>/dev/tcp/127.0.0.1/443) 2>/dev/null && break; sleep 0.2; done
fi
exec 9>&-
case "$prog" in
  pnupdate) exe=003_AutoUpdate/src/bin/Debug/pnupdate.exe ;;
  Notify) exe=002_ProjectNotify/src/bin/Debug/Notify.exe ;;
  ProjectNotify) exe=002_ProjectNotify/src/bin/Debug/ProjectNotify.exe
    # The installer and the data installs write these INI files (%ProgramData%, /usr/share under Mono); samples stand in.
    [ -f /usr/share/LanleVel/PMVersions.ini ] || cp -r stubs/ProgramData/LanleVel /usr/share/ ;;
  webhost) exit 0 ;;
  ErrorReportExample) exe=001_ErrorReporting/example/bin/Debug/ErrorReportExample.exe ;;
  *) echo "unknown program: $prog" >&2; exit 2 ;;
esac
[ -f "$exe" ] || ./build.sh
cd "$(dirname "$exe")"
# pnupdate stops ProjectNotify by its process name; Mono names a process after its runtime binary, so
# ProjectNotify runs on a copy of the runtime that bears its name.
host=mono
if [ "$prog" = ProjectNotify ]; then host=./ProjectNotify; cp -u "$(readlink -f "$(command -v mono)")" $host; fi
# --debug: the stack traces that the programs show and report name the file and line.
if [ -n "${DISPLAY:-}" ]; then exec $host --debug "$(basename "$exe")" "$@"; fi
exec xvfb-run -a -s "-screen 0 1280x1024x24" $host --debug "$(basename "$exe")" "$@"
