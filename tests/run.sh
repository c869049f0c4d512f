#!/usr/bin/env bash
# The test command: builds everything, then runs all tests under mono, on a PostgreSQL cluster
# (127.0.0.1:55433, as the postgres user) and an Xvfb display of their own (the first free one,
# waited for), with HOME in a temporary folder so that no registry of the machine's user is
# written. Stops both at the end.
set -e
cd "$(dirname "$0")/.."
dotnet build tests -nologo -v q
RUNNER=$(dirname "$(find ~/.nuget/packages/xunit.runner.console/2.9.3 -path '*net48/xunit.console.exe')")
export HOME=$(mktemp -d) PGPORT=55433
export PGDATA=$HOME/pg CDN_SERWER="Host=127.0.0.1;Port=$PGPORT;Username=postgres"
Xvfb -displayfd 3 -screen 0 1024x768x24 3> "$HOME/display" 2> "$HOME/xvfb.log" &
XVFB=$!
until [ -s "$HOME/display" ]; do kill -0 $XVFB || { cat "$HOME/xvfb.log"; exit 1; }; sleep 0.1; done
export DISPLAY=:$(cat "$HOME/display")
trap "kill $XVFB; runuser -u postgres -- $(ls -d /usr/lib/postgresql/*/bin | tail -n 1)/pg_ctl -D $PGDATA -m fast stop > /dev/null" EXIT
chmod 755 "$HOME"
bash stubs/przygotuj.sh
cp "$RUNNER"/xunit* tests/bin/Debug/net48/
LANG=pl_PL.UTF-8 MONO_IOMAP=all mono tests/bin/Debug/net48/xunit.console.exe tests/bin/Debug/net48/Tests.dll -noappdomain -parallel none
