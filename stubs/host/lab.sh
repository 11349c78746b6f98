#!/usr/bin/env bash
# Stand-in for a Windows desktop on a network (not a real one): sets up, idempotently, the lab of
# two network namespaces joined by a veth pair, hnlab (hn0 192.0.2.1/24) where the programs run
# and hnpeer (hn1 192.0.2.2/24) that answers them, IPv4 only so that nothing else crosses the
# link, and starts Xvfb when there is no DISPLAY.
# Source it: it exports DISPLAY, and sets xvfb to the pid of an Xvfb it started, for the caller to
# kill and wait for.
ip netns add hnlab 2>/dev/null || true
ip netns add hnpeer 2>/dev/null || true
if ! ip -n hnlab link show hn0 >/dev/null 2>&1; then
    ip -n hnpeer link del hn1 2>/dev/null || true
    ip link add hn0 netns hnlab type veth peer name hn1 netns hnpeer
fi
ip -n hnlab addr replace 192.0.2.1/24 dev hn0
ip -n hnpeer addr replace 192.0.2.2/24 dev hn1
for ns in hnlab hnpeer; do
    ip netns exec $ns sysctl -qw net.ipv6.conf.all.disable_ipv6=1 net.ipv6.conf.default.disable_ipv6=1
    ip -n $ns link set lo up
done
ip -n hnlab link set hn0 up
ip -n hnpeer link set hn1 up
if [ -z "${DISPLAY:-}" ]; then
    # Xvfb picks a free display and writes its number once it accepts connections; without
    # -noreset it resets when its last client leaves and may refuse the next one meanwhile.
    displayfd=$(mktemp -u) && mkfifo "$displayfd"
    Xvfb -noreset -displayfd 3 -screen 0 1024x768x24 -nolisten tcp 3>"$displayfd" >/dev/null 2>&1 < /dev/null &
    xvfb=$!
    read -r display < "$displayfd"
    rm -f "$displayfd"
    export DISPLAY=:$display
fi
