#!/usr/bin/env bash
# Builds and runs all tests on a clean checkout: installs the Debian packages the page needs,
# starts a copy of the page for the tests (run/test, port 18080), runs the tests and stops it.
# Arguments go on to dotnet test.
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
apt-get update -q
echo 'slapd slapd/no_configuration boolean true' | debconf-set-selections
DEBIAN_FRONTEND=noninteractive apt-get install -y -q mono-runtime mono-devel mono-fastcgi-server4 libmono-system-web4.0-cil \
    libmono-ldap4.0-cil libmono-sqlite4.0-cil ca-certificates-mono nginx slapd ldap-utils sqlite3 openssl curl > /dev/null
export RUN_DIR=$root/run/test PORT=18080
bash "$root/tools/start.sh"
trap 'bash "$root/tools/stop.sh"' EXIT
dotnet test "$root/tests/App.Tests.vbproj" "$@"
