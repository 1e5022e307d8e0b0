#!/bin/bash
# SQL Server stand-in for this project: starts and stops Debian's PostgreSQL (role sa, password 123456,
# database studkq) and the TDS server of stubs/SqlServer on 127.0.0.1:1433, which stands in for
# Microsoft SQL Server.  Usage: stubs/dbserver.sh start|stop   (as root; postgresql installed by apt)
set -e
here=$(cd "$(dirname "$0")" && pwd)
pgbin=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -1)
data=${STUDKQ_PGDATA:-/var/lib/postgresql/studkq}
pgport=${STUDKQ_PGPORT:-5433}
run=${STUDKQ_RUN:-/tmp/studkq-sqlserver}
proj=$here/SqlServer
dll=$proj/bin/Release/net10.0/SqlServer.dll
pg() { runuser -u postgres -- "$@"; }
psql() { pg "$pgbin/psql" -h "$data" -p "$pgport" -d postgres -v ON_ERROR_STOP=1 -qAt -c "$1"; }
up() { (exec 3<>/dev/tcp/127.0.0.1/${TDS_PORT:-1433}) 2>/dev/null; }
case "$1" in
start)
  mkdir -p "$run"
  if [ ! -s "$data/PG_VERSION" ]; then
    install -d -o postgres -g postgres -m 700 "$data"
    pg "$pgbin/initdb" -D "$data" -U postgres -E UTF8 --locale=C.UTF-8 --auth-local=peer --auth-host=scram-sha-256 >"$run/initdb.log"
  fi
  pg "$pgbin/pg_ctl" -D "$data" status >/dev/null 2>&1 ||
    pg "$pgbin/pg_ctl" -D "$data" -w -l "$data/server.log" -o "-c listen_addresses=127.0.0.1 -p $pgport -k $data" start >/dev/null
  [ "$(psql "SELECT 1 FROM pg_roles WHERE rolname='sa'")" = 1 ] || psql "CREATE ROLE sa LOGIN CREATEDB PASSWORD '123456'"
  [ "$(psql "SELECT 1 FROM pg_database WHERE datname='studkq'")" = 1 ] || psql "CREATE DATABASE studkq OWNER sa"
  if [ ! -f "$dll" ] || [ -n "$(find "$proj" -name '*.vb*' -newer "$dll")" ]; then
    dotnet build "$proj" -c Release -v q -nologo >"$run/build.log" || { cat "$run/build.log"; exit 1; }
  fi
  if ! { [ -f "$run/pid" ] && kill -0 "$(cat "$run/pid")" 2>/dev/null; }; then
    PG_CONN="Host=127.0.0.1;Port=$pgport;Database=studkq" STUDKQ_SQL="$here/../src/studkq.sql" \
      nohup dotnet "$dll" </dev/null >>"$run/sqlserver.log" 2>&1 &
    echo $! >"$run/pid"
  fi
  for i in $(seq 60); do up && break; sleep 0.5; done
  up || { echo "stand-in did not come up, see $run/sqlserver.log"; exit 1; }
  echo "SQL Server stand-in on 127.0.0.1:${TDS_PORT:-1433} (PostgreSQL on 127.0.0.1:$pgport)";;
stop)
  if [ -f "$run/pid" ]; then
    pid=$(cat "$run/pid"); kill "$pid" 2>/dev/null || true
    for i in $(seq 50); do kill -0 "$pid" 2>/dev/null || break; sleep 0.1; done
    rm -f "$run/pid"
  fi
  if [ -s "$data/PG_VERSION" ] && pg "$pgbin/pg_ctl" -D "$data" status >/dev/null 2>&1; then
    pg "$pgbin/pg_ctl" -D "$data" -w -m fast stop >/dev/null
  fi;;
*) echo "usage: $0 start|stop"; exit 2;;
esac
