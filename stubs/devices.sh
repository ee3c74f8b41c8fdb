#!/bin/bash
# Starts and stops the device stand-ins beside the program (run as root):
#   stubs/devices.sh start [TYPE[/VARIANT]:ADDRESS:PORT[:EVENTS-FILE] ...]
#   stubs/devices.sh stop
#   stubs/devices.sh config   (only writes $RUN/mono-config, see below)
# Each TYPE:ADDRESS:PORT is one controller stand-in (stubs/Controller), by default an E1 on 10.77.0.2 port
# 1008 and a C0 on 10.77.0.3 port 1007. The program binds the UDP ports it sends to, so the controllers
# run in a network namespace of their own, this project's test host, reached from this machine as
# 10.77.0.1. The card reader stand-in (stubs/Reader) sits on the far end of a socat pty pair: the
# program's PortCz names /tmp/hotel-reader-app, and the card lying on the reader is the text of
# $RUN/card (empty: no card). Mono's SerialPort can open a pty only with MONO_CONFIG set to the
# $RUN/mono-config written here, which maps its DTR/RTS call (set_signal), refused by a pty, to a no-op.
set -e
D=$(cd "$(dirname "$0")" && pwd)
NS=hotel-dev
RUN=${HOTEL_DEVICES:-/tmp/hotel-devices}
APP=/tmp/hotel-reader-app
DEV=/tmp/hotel-reader-dev

case "$1" in
config)
    mkdir -p "$RUN"
    sed 's|^\(\s*\)<dllmap dll="MonoPosixHelper" target=|\1<dllmap dll="MonoPosixHelper"><dllentry dll="libc.so.6" name="set_signal" target="getpid"/></dllmap>\n&|' \
        /etc/mono/config > "$RUN/mono-config"
    grep -q set_signal "$RUN/mono-config" || echo "warning: $RUN/mono-config lacks the set_signal entry" >&2
    ;;
start)
    shift
    [ $# -gt 0 ] || set -- E1:10.77.0.2:1008 C0:10.77.0.3:1007
    if ip netns list | grep -qw "$NS"; then echo "already started: $0 stop first" >&2; exit 1; fi
    mkdir -p "$RUN"
    for p in Controller Reader; do
        if [ ! -f "$D/$p/bin/Debug/net48/$p.exe" ] || [ "$D/$p/$p.vb" -nt "$D/$p/bin/Debug/net48/$p.exe" ]; then
            dotnet build "$D/$p/$p.vbproj" -nologo -v q > "$RUN/build.log" || { cat "$RUN/build.log"; exit 1; }
        fi
    done
    : > "$RUN/pids"
    ip netns add $NS
    ip link add hotel-h type veth peer name hotel-d netns $NS
    ip addr add 10.77.0.1/24 dev hotel-h
    ip link set hotel-h up
    ip -n $NS link set lo up
    ip -n $NS link set hotel-d up
    for s in "$@"; do
        IFS=: read -r typ addr port events <<< "$s"
        [ -z "$events" ] || events=$(realpath "$events")
        ip -n $NS -4 addr show dev hotel-d | grep -qF " $addr/" || ip -n $NS addr add "$addr/24" dev hotel-d
        log="$RUN/${typ%/*}-$addr-$port.log"
        ip netns exec $NS mono "$D/Controller/bin/Debug/net48/Controller.exe" $typ $addr $port $events > "$log" 2>&1 &
        echo $! >> "$RUN/pids"
        for i in $(seq 50); do grep -q " on " "$log" || ! kill -0 $! 2>/dev/null && break; sleep 0.2; done
        grep -q " on " "$log" || { cat "$log"; "$0" stop; exit 1; }
        echo "controller $typ on $addr:$port (log $log)"
    done
    socat pty,raw,echo=0,link=$APP pty,raw,echo=0,link=$DEV > "$RUN/socat.log" 2>&1 &
    echo $! >> "$RUN/pids"
    for i in $(seq 50); do [ -e $DEV ] && [ -e $APP ] && break; sleep 0.1; done
    [ -f "$RUN/card" ] || : > "$RUN/card"
    mono "$D/Reader/bin/Debug/net48/Reader.exe" $DEV "$RUN/card" > "$RUN/reader.log" 2>&1 &
    echo $! >> "$RUN/pids"
    "$0" config
    echo "card reader: PortCz=$APP, card in $RUN/card; run the program with MONO_CONFIG=$RUN/mono-config"
    ;;
stop)
    if [ -f "$RUN/pids" ]; then
        while read -r pid; do kill "$pid" 2>/dev/null || true; done < "$RUN/pids"
        while read -r pid; do
            for i in $(seq 20); do kill -0 "$pid" 2>/dev/null || break; sleep 0.1; done
        done < "$RUN/pids"
        rm -f "$RUN/pids"
    fi
    ! ip netns list | grep -qw "$NS" || ip netns del $NS
    rm -f $APP $DEV
    ;;
*)
    echo "usage: $0 start [TYPE[/VARIANT]:ADDRESS:PORT[:EVENTS-FILE] ...] | stop | config" >&2
    exit 2
    ;;
esac
