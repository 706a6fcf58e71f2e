#!/usr/bin/env bash
# Starts or stops the stand-in for SQL Server (see README): MariaDB from Debian, started by hand
# on 127.0.0.1 with a fresh data directory and the project's schema, and the TDS stand-in in
# stubs/SqlServerStandIn in front of it.
#   stubs/sqlserver.sh start [file.sql ...]   the files are loaded after the schema
#   stubs/sqlserver.sh stop
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
state=${SQLSERVER_STATE:-/tmp/modhratndregs-sqlserver}
mariadb_port=${MARIADB_PORT:-3307}
port=${SQLSERVER_PORT:-14330}
database=${SQLSERVER_DATABASE:-hrdb}
defaults=$state/my.cnf

stop() {
  for name in standin mariadb; do
    if [ -f "$state/$name.pid" ]; then
      kill "$(cat "$state/$name.pid")" 2>/dev/null || true
      rm -f "$state/$name.pid"
    fi
  done
  # mariadbd removes its own pid file when it has shut down
  for _ in $(seq 50); do [ -f "$state/mariadbd.pid" ] || break; sleep 0.2; done
}

wait_for() {
  for _ in $(seq 100); do
    if "$@" >/dev/null 2>&1; then return 0; fi
    sleep 0.2
  done
  echo "sqlserver.sh: gave up waiting for: $*" >&2
  return 1
}

case "${1:-}" in
  start)
    shift
    stop
    rm -rf "$state"
    mkdir -p "$state"
    cat > "$defaults" <<CNF
[mysqld]
user=root
datadir=$state/data
socket=$state/mariadb.sock
pid-file=$state/mariadbd.pid
log-error=$state/mariadbd.log
bind-address=127.0.0.1
port=$mariadb_port
lower_case_table_names=1
[client]
user=root
socket=$state/mariadb.sock
CNF
    mariadb-install-db --defaults-file="$defaults" --auth-root-authentication-method=normal --skip-test-db >"$state/install.log"
    mariadbd --defaults-file="$defaults" >/dev/null 2>&1 &
    echo $! > "$state/mariadb.pid"
    wait_for mariadb-admin --defaults-file="$defaults" ping
    mariadb --defaults-file="$defaults" -e "create database $database"
    for sql in "$root/src/schema.sql" "$@"; do
      mariadb --defaults-file="$defaults" "$database" < "$sql"
    done
    dotnet build "$root/stubs/SqlServerStandIn" -c Release -nologo -v q >"$state/build.log" || { cat "$state/build.log"; exit 1; }
    mono "$root/stubs/SqlServerStandIn/bin/Release/net48/SqlServerStandIn.exe" "$port" \
      "Server=127.0.0.1;Port=$mariadb_port;User ID=root;Database=$database" >"$state/standin.log" 2>&1 &
    echo $! > "$state/standin.pid"
    wait_for bash -c "exec 3<>/dev/tcp/127.0.0.1/$port"
    ;;
  stop)
    stop
    ;;
  *)
    echo "usage: $0 start [file.sql ...] | stop" >&2
    exit 2
    ;;
esac
