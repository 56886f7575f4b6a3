#!/usr/bin/env bash
# Outside servers for ALDERIX on this machine:
#  - the stand-in HTTP server (stubs/server: branch, central and mini-program API) on 127.0.0.1:8088
#    (ALDERIX_SERVER_PORT), data in /tmp/alderix/server/data.json, log in /tmp/alderix/server/server.log;
#  - printing: cupsd with cups-pdf queues writing every job as a PDF to /tmp/alderix/pdf: a default queue
#    "PDF" plus one queue for each printer name in comports (tickprinter, barcode) of src/alderix.mdb and
#    of the program's alderix.mdb (2nd argument: the program's folder), and any in ALDERIX_PRINTERS.
# Needs Debian packages cups cups-bsd printer-driver-cups-pdf sqlite3 (and mono, dotnet for the build).
# Usage: scripts/servers.sh [start|stop] [program folder]
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
action=${1:-start}
dir=${2:-$root/src/bin/Debug/net48}
port=${ALDERIX_SERVER_PORT:-8088}
base=/tmp/alderix
srv=$base/server
pdf=$base/pdf
exe=$root/stubs/server/bin/Debug/net48/alderix-server.exe

stop_pid() {  # stop_pid FILE: ends the process this script started and recorded in FILE
    [ -f "$1" ] || return 0
    local pid; pid=$(cat "$1")
    if kill -0 "$pid" 2>/dev/null; then
        kill "$pid"
        for _ in $(seq 1 40); do kill -0 "$pid" 2>/dev/null || break; sleep 0.25; done
    fi
    rm -f "$1"
}

server_start() {
    mkdir -p "$srv"
    if [ ! -f "$exe" ] || [ -n "$(find "$root/stubs/server" -maxdepth 1 -newer "$exe" \( -name '*.vb' -o -name '*.vbproj' \))" ]; then
        dotnet build "$root/stubs/server/AlderixServer.vbproj" -v q -nologo >&2
    fi
    curl -sf "http://127.0.0.1:$port/" >/dev/null 2>&1 && return 0
    setsid mono "$exe" "$port" "$srv/data.json" </dev/null >"$srv/server.log" 2>&1 &
    echo $! > "$srv/server.pid"
    for _ in $(seq 1 60); do
        curl -sf "http://127.0.0.1:$port/" >/dev/null 2>&1 && return 0
        sleep 0.5
    done
    echo "servers.sh: the stand-in server did not answer on 127.0.0.1:$port (see $srv/server.log)" >&2
    exit 1
}

printer_names() {
    local f
    for f in "$root/src/alderix.mdb" "$dir/alderix.mdb"; do
        [ -f "$f" ] && sqlite3 -readonly "$f" "select tickprinter from comports union select barcode from comports" 2>/dev/null || true
    done
    for f in ${ALDERIX_PRINTERS:-}; do echo "$f"; done
}

cups_start() {
    command -v cupsd >/dev/null || { echo "servers.sh: apt-get install cups cups-bsd printer-driver-cups-pdf" >&2; exit 1; }
    mkdir -p "$pdf"
    chmod 1777 "$pdf"
    # cups-pdf: all jobs to $pdf, each file named <title>-job_<n>.pdf
    sed -i -E "s|^#?Out .*|Out $pdf|; s|^#?AnonDirName .*|AnonDirName $pdf|; s|^#?Label .*|Label 2|" /etc/cups/cups-pdf.conf
    if ! lpstat -r 2>/dev/null | grep -q "is running"; then
        setsid cupsd -f </dev/null >"$base/cupsd.log" 2>&1 &
        echo $! > "$base/cupsd.pid"
        for _ in $(seq 1 60); do
            lpstat -r 2>/dev/null | grep -q "is running" && break
            sleep 0.25
        done
    fi
    local ppd=/usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd name
    { echo PDF; printer_names; } | sort -u | while IFS= read -r name; do
        [ -n "$name" ] || continue
        case "$name" in
            *[[:space:]/\\#]*) echo "servers.sh: '$name' cannot be a CUPS queue name, skipped" >&2; continue ;;
        esac
        lpstat -p "$name" >/dev/null 2>&1 || lpadmin -p "$name" -E -v cups-pdf:/ -P "$ppd"
    done
    lpadmin -d PDF
}

case "$action" in
    start)
        server_start
        cups_start
        ;;
    stop)
        stop_pid "$srv/server.pid"
        stop_pid "$base/cupsd.pid"
        ;;
    *) echo "usage: $0 [start|stop] [program folder]" >&2; exit 2 ;;
esac
