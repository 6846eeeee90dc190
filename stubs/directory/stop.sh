#!/bin/bash
# Stand-in for the Active Directory domain controller: stops the slapd that start.sh STATE_DIR
# started. Usage: stop.sh STATE_DIR
STATE="${1:?usage: stop.sh STATE_DIR}"
[ -f "$STATE/slapd.pid" ] || exit 0
PID="$(cat "$STATE/slapd.pid")"
kill "$PID" 2>/dev/null || exit 0
for i in $(seq 1 50); do
  kill -0 "$PID" 2>/dev/null || exit 0
  sleep 0.2
done
echo "stop.sh: slapd $PID still running" >&2
exit 1
