#!/usr/bin/env bash
# Starts one program as its users would, under Xvfb with MONO_IOMAP=all:
#   ./start.sh pnupdate | ProjectNotify | Notify [arguments...]
# Set DISPLAY to use a running X server instead of a new Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
prog=${1:?program name}; shift
case "$prog" in
  pnupdate) exe=003_AutoUpdate/src/bin/Debug/pnupdate.exe ;;
  *) echo "unknown program: $prog" >&2; exit 2 ;;
esac
[ -f "$exe" ] || ./build.sh
cd "$(dirname "$exe")"
if [ -n "${DISPLAY:-}" ]; then exec mono "$(basename "$exe")" "$@"; fi
exec xvfb-run -a -s "-screen 0 1280x1024x24" mono "$(basename "$exe")" "$@"
