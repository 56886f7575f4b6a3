#!/usr/bin/env bash
# Builds the program and its tests, then runs each test file's class in a process of its own,
# with the services it needs (databases, stand-in servers and devices) started fresh, under
# Xvfb, and prints "N passed, N failed" for them all. An argument picks the classes (a regex).
set -euo pipefail
cd "$(dirname "$0")/.."
root=$PWD
export MONO_IOMAP=all PATH="$root/stubs/cmd:$PATH" LANG=zh_TW.UTF-8 FC_LANG=en
dotnet build tests/ALDERIX.Tests.vbproj -v q -nologo
bin="$root/tests/bin/Debug/net48"
passed=0 failed=0
for f in tests/*Tests.vb; do
    class=$(basename "$f" .vb)
    [[ $class =~ ${1:-.} ]] || continue
    cp src/alderix.mdb "$bin/alderix.mdb"
    bash scripts/services.sh start "$bin" >/dev/null
    . /tmp/alderix/devices.env
    (cd "$bin" && timeout 1200 xvfb-run -a -s "-screen 0 1280x1024x24" env LD_PRELOAD="$ALDERIX_TTYSHIM" \
        mono alderix-tests.exe "^ALDERIX\.Tests\.$class\.") | tee /tmp/alderix/test-$class.log || true
    counts=($(sed -n 's/^\([0-9]*\) passed, \([0-9]*\) failed$/\1 \2/p' /tmp/alderix/test-$class.log | tail -1))
    passed=$((passed + ${counts[0]:-0})); failed=$((failed + ${counts[1]:-1}))
done
bash scripts/services.sh stop "$bin" >/dev/null || true
echo
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ] && [ "$passed" -gt 0 ]
