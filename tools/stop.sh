#!/usr/bin/env bash
# Stops what tools/start.sh started: nginx, the FastCGI server and the directory stand-in.
root=$(cd "$(dirname "$0")/.." && pwd)
run=${1:-${RUN_DIR:-$root/run}}
[ -f "$run/nginx.pid" ] && kill "$(cat "$run/nginx.pid")" 2> /dev/null
[ -f "$run/fastcgi.pid" ] && kill "$(cat "$run/fastcgi.pid")" 2> /dev/null
# The directory stand-in is shared by every copy (the page binds to port 636): only the default stops it.
[ "$run" = "$root/run" ] && bash "$root/stubs/directory/stop.sh" "$root/run/directory"
rm -f "$run/nginx.pid" "$run/fastcgi.pid"
