#!/bin/bash
# The LAN stand-in: hosts for the messenger in network namespaces, so that its multicast to
# 224.0.0.1 and its UDP and TCP ports never leave this machine. Needs root and iproute2.
#   lan.sh add NAME [IP]   a host named NAME. Without IP it has loopback only, multicast kept on
#                          it; with IP (e.g. 10.77.0.1) it joins the other hosts on a bridge in
#                          the namespace "pclan", and every host's hosts file names them all.
#   lan.sh run NAME CMD..  runs CMD on host NAME, whose host name is NAME and whose temporary
#                          folder (TMPDIR) is its own, as on a machine of its own. A missing
#                          host is added first, with loopback only.
#   lan.sh del NAME..      removes the hosts, and the bridge with the last of them.
set -e
cmd=$1; shift
case "$cmd" in
add)
    n=$1; addr=$2
    ip netns add "$n"; mkdir -p "/etc/netns/$n"
    ip netns exec "$n" ip link set lo up
    if [ -z "$addr" ]; then
        printf '127.0.0.1 localhost %s\n' "$n" > "/etc/netns/$n/hosts"
        ip netns exec "$n" sh -c 'ip link set lo multicast on; ip route add 224.0.0.0/4 dev lo'
    else
        ip netns list | grep -qw pclan || { ip netns add pclan; ip netns exec pclan sh -c 'ip link add br0 type bridge; ip link set br0 up'; }
        ip link add "v$n" type veth peer name "b$n"
        ip link set "v$n" netns "$n"; ip link set "b$n" netns pclan
        ip netns exec pclan sh -c "ip link set b$n master br0; ip link set b$n up"
        ip netns exec "$n" sh -c "ip addr add $addr/24 dev v$n; ip link set v$n up; ip route add 224.0.0.0/4 dev v$n"
        mkdir -p /run/pclan; echo "$addr $n" > "/run/pclan/$n"
        for h in $(ls /run/pclan); do
            { echo "127.0.0.1 localhost"; cat /run/pclan/*; } > "/etc/netns/$h/hosts"
        done
    fi ;;
run)
    n=$1; shift
    ip netns list | grep -qw "$n" || "$0" add "$n"
    mkdir -p "/tmp/pclan-$n"; export TMPDIR="/tmp/pclan-$n"
    exec ip netns exec "$n" unshare --uts sh -c 'hostname "$0"; exec "$@"' "$n" "$@" ;;
del)
    for n in "$@"; do ip netns del "$n" 2>/dev/null || true; rm -rf "/etc/netns/$n" "/run/pclan/$n" "/tmp/pclan-$n"; done
    [ -n "$(ls /run/pclan 2>/dev/null)" ] || ip netns del pclan 2>/dev/null || true ;;
*)
    echo "usage: lan.sh add NAME [IP] | run NAME COMMAND... | del NAME..." >&2; exit 2 ;;
esac
