#!/bin/sh
# A stand-in for an Active Directory domain controller: Debian's slapd serving the domain
# example.local (example.ldif) on ldap://127.0.0.1:389/.
#   ldap.sh start DATADIR   loads example.ldif into a fresh DATADIR/data and starts slapd
#   ldap.sh stop DATADIR    stops the slapd whose pid is in DATADIR/slapd.pid
set -e
here=$(cd "$(dirname "$0")" && pwd)
mkdir -p "$2"
dir=$(cd "$2" && pwd)
case $1 in
start)
    rm -rf "$dir/data"
    mkdir -p "$dir/data"
    sed -e "s|STUBDIR|$here|g" -e "s|RUNDIR|$dir|g" "$here/slapd.conf" > "$dir/slapd.conf"
    slapadd -q -f "$dir/slapd.conf" -l "$here/example.ldif"
    slapd -f "$dir/slapd.conf" -h ldap://127.0.0.1:389/
    ;;
stop)
    pid=$(cat "$dir/slapd.pid")
    kill "$pid"
    while kill -0 "$pid" 2>/dev/null; do sleep 0.1; done
    ;;
*)
    echo "usage: $0 start|stop DATADIR" >&2
    exit 2
    ;;
esac
