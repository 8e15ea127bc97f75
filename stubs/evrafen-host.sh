#!/bin/bash
# A stand-in for the Windows domain logon, computer name and network of a desktop in the domain EXAMPLE
# (example.local): runs COMMAND as the computer WS001 with the logon EXAMPLE\jsmith, beside the stand-in
# directory server and the stand-in ACE Clients of WS002 and WS003, in Linux namespaces of its own.
#
#   bash stubs/evrafen-host.sh COMMAND [ARGS...]      (as root; exits with COMMAND's exit code)
#   e.g. cd src/bin/Debug/net48 && bash ../../../../stubs/evrafen-host.sh mono EvraFen.exe
#
# Inside (unshare -n -m -u -p: network, mount, hostname and process namespaces; nothing leaks outside):
# - network: loopback only, up, with the multicast route 224.0.0.0/4 on lo;
# - hostname WS001; copies bind-mounted over /etc/hosts (the stand-in computers' names, 127.0.10.x, and
#   example.local for the directory server), /etc/hostname, and /etc/passwd (the running uid named
#   EXAMPLE\jsmith, John Smith, so that Mono's My.User.Name is EXAMPLE\jsmith as on a domain logon);
# - slapd, by stubs/ldap/ldap.sh start "$EVRAFEN_RUN_DIR/ldap" (when that script exists);
# - the ACE Client stand-ins (stubs/AceClient, when built) for WS002 (127.0.10.2) and WS003 (127.0.10.3),
#   each keeping what it receives in $EVRAFEN_RUN_DIR/ws002 and .../ws003 (output in ws00N.out);
# - MONO_IOMAP=all, and stubs/bin (the browser stand-in) first on PATH.
# COMMAND runs in the caller's directory. When $DISPLAY is empty, all this runs under `xvfb-run -a` (a display of
# its own, started outside the namespaces); a display given in $DISPLAY must be a local one (unix socket file
# /tmp/.X11-unix/Xn), as the network inside is loopback only, that lets WS001 in (Xvfb -ac, or xhost +local:).
# EVRAFEN_RUN_DIR: the folder for the run's data (kept); when unset a new one in /tmp, removed at the end.
# Everything started is stopped at the end, also when this script is killed (TERM, INT); the process
# namespace ends whatever is left.

STUBS=$(cd "$(dirname "$0")" && pwd)
if [ "${EVRAFEN_HOST_INSIDE:-}" != 1 ]; then
    [ $# -gt 0 ] || { echo "usage: $0 COMMAND [ARGS...]" >&2; exit 2; }
    if [ -z "${DISPLAY:-}" ]; then
        # The X server runs outside the process namespace, where its lock file's pid means what it says;
        # -ac, as its xauth entry names this machine's host name, not WS001.
        set -- xvfb-run -a -s "-ac -screen 0 1280x1024x24" bash "$STUBS/evrafen-host.sh" "$@"
    else
        set -- env EVRAFEN_HOST_INSIDE=1 unshare -n -m -u -p --fork --kill-child=TERM --mount-proc bash "$STUBS/evrafen-host.sh" "$@"
    fi
    # unshare and xvfb-run do not end their child on TERM or INT, so these are passed on to it.
    "$@" <&0 &
    CHILD_PID=$!
    trap 'pkill -TERM -P "$CHILD_PID" -x bash' INT TERM
    while :; do
        wait "$CHILD_PID"
        RC=$?
        kill -0 "$CHILD_PID" 2>/dev/null || exit $RC
    done
fi
unset EVRAFEN_HOST_INSIDE

RUN_DIR=${EVRAFEN_RUN_DIR:-}
REMOVE_RUN_DIR=
if [ -z "$RUN_DIR" ]; then RUN_DIR=$(mktemp -d /tmp/evrafen-run.XXXXXX); REMOVE_RUN_DIR=1; fi
mkdir -p "$RUN_DIR"
export EVRAFEN_RUN_DIR=$RUN_DIR
PIDS=()
CMD_PID=
LDAP_STARTED=

cleanup() {
    trap - EXIT INT TERM
    [ -n "$CMD_PID" ] && kill "$CMD_PID" 2>/dev/null
    [ -n "$LDAP_STARTED" ] && bash "$STUBS/ldap/ldap.sh" stop "$RUN_DIR/ldap"
    [ ${#PIDS[@]} -gt 0 ] && kill "${PIDS[@]}" 2>/dev/null && wait "${PIDS[@]}" 2>/dev/null
    [ -n "$REMOVE_RUN_DIR" ] && rm -rf "$RUN_DIR"
}
trap cleanup EXIT
trap 'exit 130' INT
trap 'exit 143' TERM

# Network: loopback only, with multicast on lo.
ip link set lo up || exit 1
ip route add 224.0.0.0/4 dev lo || exit 1

# The computer WS001 of example.local, and the logon EXAMPLE\jsmith.
hostname WS001 || exit 1
echo WS001 > "$RUN_DIR/hostname"
cat > "$RUN_DIR/hosts" <<'EOF'
127.0.0.1 localhost example.local
127.0.10.1 ws001.example.local ws001 WS001
127.0.10.2 ws002.example.local ws002 WS002
127.0.10.3 ws003.example.local ws003 WS003
127.0.10.4 ws004.example.local ws004 WS004
127.0.10.10 srv01.example.local srv01 SRV01
EOF
# The running uid's entry comes first under the logon's name, so that name is the one the uid gives.
awk -F: -v OFS=: -v uid="$(id -u)" '$3 == uid { $1 = "EXAMPLE\\jsmith"; $5 = "John Smith"; print; exit }' /etc/passwd > "$RUN_DIR/passwd"
cat /etc/passwd >> "$RUN_DIR/passwd"
for f in hosts hostname passwd; do
    mount --bind "$RUN_DIR/$f" "/etc/$f" || exit 1
done

# The directory server (written in stubs/ldap/ by another part of the project).
if [ -f "$STUBS/ldap/ldap.sh" ]; then
    bash "$STUBS/ldap/ldap.sh" start "$RUN_DIR/ldap" || { echo "evrafen-host: slapd did not start" >&2; exit 1; }
    LDAP_STARTED=1
fi

# The ACE Client stand-ins of WS002 and WS003: each listens for the multicast group and on its own address.
start_receivers() {
    local exe=$STUBS/AceClient/bin/Debug/net48/AceClient.exe n i
    if [ ! -f "$exe" ]; then echo "evrafen-host: $exe not built: no ACE Clients" >&2; return 0; fi
    for n in 2 3; do
        mono "$exe" --out "$RUN_DIR/ws00$n" --multicast 239.1.2.3:7070 --unicast 127.0.10.$n:7072 > "$RUN_DIR/ws00$n.out" 2>&1 &
        PIDS+=($!)
    done
    for n in 2 3; do
        for i in $(seq 300); do
            grep -q "AceClient: unicast" "$RUN_DIR/ws00$n.out" 2>/dev/null && break
            sleep 0.1
        done
        grep -q "AceClient: unicast" "$RUN_DIR/ws00$n.out" || { echo "evrafen-host: ACE Client of WS00$n did not start:" >&2; cat "$RUN_DIR/ws00$n.out" >&2; exit 1; }
    done
}
start_receivers

export MONO_IOMAP=all
export PATH="$STUBS/bin:$PATH"
# COMMAND runs in the background (with this standard input) so that a TERM or INT here is handled at once.
"$@" <&0 &
CMD_PID=$!
wait "$CMD_PID"
RC=$?
CMD_PID=
exit $RC
