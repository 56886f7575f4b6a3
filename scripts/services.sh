#!/usr/bin/env bash
# Starts (or stops) what the program talks to here: MariaDB with the four databases and
# their DSNs, the stand-in HTTP server and printers, and the stand-in serial devices
# linked as COMn in the program's folder (2nd argument).
set -euo pipefail
cd "$(dirname "$0")"
action=${1:-start}
dir=${2:-$(cd .. && pwd)/src/bin/Debug/net48}
mkdir -p /tmp/alderix
for s in db servers devices; do
    [ -f "$s.sh" ] && bash "$s.sh" "$action" "$dir"
done
