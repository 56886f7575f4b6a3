#!/bin/bash
# Serial device stand-ins for ALDERIX: builds stubs/devices (make), starts the IC card reader,
# four ticket eaters and the LCD pole display on pseudo-terminals and links them in the program's
# folder as COMn (IC reader COM3, eaters COM4..COM7, LCD COM8).
#   scripts/devices.sh [start|stop] [programdir]   (programdir default: src/bin/Debug/net48)
# mono must run alderix.exe with LD_PRELOAD=<stubs/devices/libttyshim.so> to open the ptys;
# the paths and COM numbers are written to /tmp/alderix/devices.env (shell assignments).
# IC card image: $ALDERIX_ICCARD (default /tmp/alderix/iccard.bin); eater n's ticket count:
# /tmp/alderix/eater<n>.count; LCD output: /tmp/alderix/lcd.out.
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
cmd=${1:-start}
dir=${2:-$root/src/bin/Debug/net48}
run=/tmp/alderix
piddir=$run/devices
export ALDERIX_ICCARD=${ALDERIX_ICCARD:-$run/iccard.bin}

stop() {
	local p pid i
	for p in "$piddir"/*.pid; do
		[ -f "$p" ] || continue
		pid=$(cat "$p")
		if [ "$(cat "/proc/$pid/comm" 2>/dev/null)" = serdev ]; then
			kill "$pid"
			for i in $(seq 20); do
				case $(awk '{print $3}' "/proc/$pid/stat" 2>/dev/null) in Z | X | "") break ;; esac
				sleep 0.1
			done
		fi
		rm -f "$p"
	done
	for p in COM3 COM4 COM5 COM6 COM7 COM8; do
		if [ -L "$dir/$p" ] && [[ $(readlink "$dir/$p") == /dev/pts/* ]]; then rm -f "$dir/$p"; fi
	done
}

# start1 NAME LINK ARGS...: runs serdev in the background and waits for its COM link
start1() {
	local name=$1 link=$2 i
	shift 2
	setsid "$root/stubs/devices/serdev" "$@" </dev/null >>"$piddir/$name.log" 2>&1 &
	echo $! >"$piddir/$name.pid"
	for i in $(seq 50); do
		[ -L "$link" ] && return 0
		sleep 0.1
	done
	echo "devices.sh: $name did not start (see $piddir/$name.log)" >&2
	return 1
}

mkdir -p "$dir" "$piddir"
dir=$(cd "$dir" && pwd)
case $cmd in
stop)
	stop
	rm -f "$run/devices.env"
	echo "devices stopped"
	;;
start)
	make -s -C "$root/stubs/devices"
	stop
	start1 ic "$dir/COM3" ic "$dir/COM3"
	for n in 1 2 3 4; do
		[ -f "$run/eater$n.count" ] || echo 0 >"$run/eater$n.count"
		start1 "eater$n" "$dir/COM$((n + 3))" eater "$dir/COM$((n + 3))" "$run/eater$n.count"
	done
	touch "$run/lcd.out"
	start1 lcd "$dir/COM8" lcd "$dir/COM8" "$run/lcd.out"
	shim=$root/stubs/devices/libttyshim.so
	cat >"$run/devices.env" <<EOF
ALDERIX_TTYSHIM=$shim
ALDERIX_ICCARD=$ALDERIX_ICCARD
ALDERIX_COM_IC=3
ALDERIX_COM_EATERS="4 5 6 7"
ALDERIX_COM_LCD=8
ALDERIX_EATER_COUNTS="$run/eater1.count $run/eater2.count $run/eater3.count $run/eater4.count"
ALDERIX_LCD_OUT=$run/lcd.out
EOF
	echo "devices in $dir: IC reader COM3 (card $ALDERIX_ICCARD), eaters COM4-COM7 ($run/eater1..4.count), LCD COM8 ($run/lcd.out)"
	echo "run mono with LD_PRELOAD=$shim   (settings: $run/devices.env)"
	;;
*)
	echo "usage: $0 [start|stop] [programdir]" >&2
	exit 2
	;;
esac
