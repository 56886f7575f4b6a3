#!/usr/bin/env bash
# Builds and starts the program: the login screen opens (log in as admin / 1234).
set -euo pipefail
cd "$(dirname "$0")/.."
root=$PWD
export MONO_IOMAP=all PATH="$root/stubs/cmd:$PATH" LANG=zh_TW.UTF-8 FC_LANG=en
dotnet build src/ALDERIX.vbproj -v q -nologo
bin="$root/src/bin/Debug/net48"
bash scripts/services.sh start "$bin"
[ -f /tmp/alderix/devices.env ] && . /tmp/alderix/devices.env
cd "$bin"
if [ -n "${DISPLAY:-}" ]; then exec env LD_PRELOAD="${ALDERIX_TTYSHIM:-}" mono alderix.exe; else exec xvfb-run -a -s "-screen 0 1280x1024x24" env LD_PRELOAD="${ALDERIX_TTYSHIM:-}" mono alderix.exe; fi
