#!/usr/bin/env bash
# Builds the program and its tests, starts what the tests need (databases, stand-in
# servers and devices), runs the tests under Xvfb and prints "N passed, N failed".
set -euo pipefail
cd "$(dirname "$0")/.."
root=$PWD
export MONO_IOMAP=all PATH="$root/stubs/cmd:$PATH"
dotnet build tests/ALDERIX.Tests.vbproj -v q -nologo
bin="$root/tests/bin/Debug/net48"
bash scripts/services.sh start "$bin"
[ -f /tmp/alderix/devices.env ] && . /tmp/alderix/devices.env
cd "$bin"
status=0
xvfb-run -a -s "-screen 0 1280x1024x24" env LD_PRELOAD="${ALDERIX_TTYSHIM:-}" mono alderix-tests.exe "$@" || status=$?
cd "$root"
bash scripts/services.sh stop "$bin" || true
exit $status
