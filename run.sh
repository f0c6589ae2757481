#!/usr/bin/env bash
# ./run.sh start   builds and starts ScheduledSMS on $DISPLAY, against the SQL Server stand-in
# ./run.sh test    builds and runs the tests under Xvfb
# Both start PostgreSQL (a cluster in .pgdata) and the stand-in (stubs/SqlServerStandIn) when
# they are not running, and create the two databases from src/Database/*.sql when missing.
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$(pwd)
PGBIN=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -n 1)
PGPORT=55432
STANDIN_PORT=14333
PG="Host=127.0.0.1;Port=$PGPORT;Username=standin"
export MONO_IOMAP=all
mkdir -p .run

as_postgres() { if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$@"; else "$@"; fi; }

start_services() {
  local data="$ROOT/.pgdata"
  if [ ! -f "$data/PG_VERSION" ]; then
    mkdir -p "$data"
    if [ "$(id -u)" = 0 ]; then
      chown postgres "$data" && chmod 700 "$data"
      # A checkout the postgres user cannot reach keeps its cluster in a folder it can.
      if ! runuser -u postgres -- test -w "$data"; then
        data=/var/tmp/scheduledsms-pgdata && mkdir -p $data && chown postgres $data && chmod 700 $data
      fi
    fi
    [ -f "$data/PG_VERSION" ] || as_postgres "$PGBIN/initdb" -D "$data" -U standin --auth=trust >/dev/null
  fi
  if ! "$PGBIN/pg_isready" -h 127.0.0.1 -p $PGPORT -q; then
    as_postgres "$PGBIN/pg_ctl" -D "$data" -w -l "$data/server.log" \
      -o "-p $PGPORT -k /tmp -c listen_addresses=127.0.0.1" start >/dev/null
  fi
  dotnet build stubs/SqlServerStandIn -v q -nologo -o .run/standin >/dev/null
  local standin="dotnet .run/standin/SqlServerStandIn.dll --pg $PG"
  psql_db() { psql -h 127.0.0.1 -p $PGPORT -U standin -d "$1" -tAc "$2" 2>/dev/null; }
  if [ "$(psql_db postgres "SELECT 1 FROM pg_database WHERE datname = 'fleetserver'")" != 1 ]; then
    $standin --exec FleetServer src/Database/Server.sql
  fi
  if [ "$(psql_db postgres "SELECT 1 FROM pg_database WHERE datname = 'scheduledsmslocal'")" != 1 ]; then
    $standin --exec ScheduledSMSLocal src/Database/Local.sql
  fi
  if [ "${1:-}" = sample ] && [ "$(psql_db fleetserver "SELECT count(*) FROM cars")" = 0 ]; then
    $standin --exec FleetServer stubs/SampleData.sql
  fi
  if [ "${1:-}" = sample ] && [ "$(psql_db scheduledsmslocal "SELECT count(*) FROM libphonenetwork")" = 0 ]; then
    $standin --exec ScheduledSMSLocal stubs/SampleLocal.sql
  fi
  if ! (exec 3<>/dev/tcp/127.0.0.1/$STANDIN_PORT) 2>/dev/null; then
    nohup $standin --port $STANDIN_PORT > .run/standin.log 2>&1 &
    for _ in $(seq 50); do (exec 3<>/dev/tcp/127.0.0.1/$STANDIN_PORT) 2>/dev/null && break; sleep 0.2; done
  fi
}

case "${1:-}" in
  start)
    start_services sample
    dotnet build src -v q -nologo >/dev/null
    cd src/bin/Debug/net48 && exec mono ScheduledSMS.exe ;;
  test)
    start_services
    dotnet build tests -v q -nologo >/dev/null
    rm -rf "$HOME/.local/share/Mono development team/ScheduledSMS.Tests_"*
    runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
    set +e
    xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" tests/bin/Debug/net48/ScheduledSMS.Tests.dll \
      -parallel none -noshadow 2>&1 | tee .run/tests.log
    status=${PIPESTATUS[0]}
    awk '/Total:/ { gsub(",", ""); for (i = 1; i < NF; i++) { if ($i == "Total:") t = $(i+1); if ($i == "Failed:") f = $(i+1); if ($i == "Errors:") e = $(i+1) } }
         END { print t - f - e " passed, " f + e " failed" }' .run/tests.log
    exit $status ;;
  *) echo "usage: ./run.sh start|test" >&2; exit 2 ;;
esac
