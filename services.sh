#!/usr/bin/env bash
# Starts what DalriLix needs on this machine: PostgreSQL on 127.0.0.1:5432 (in place of the FoxPro
# files and the Jet licence store) with its databases and schema, the FoxPro SQL stand-in in front of it
# on 127.0.0.1:5435, and the refusing licence service on 127.0.0.1:8089. Sourced by start.sh and
# .ci/run; leaves http_proxy pointing at the licence stand-in.
here=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
PGBIN=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -1)
PGDATA=${PGDATA:-/tmp/dalrilix-pg}
psql_() { PGOPTIONS="-c client_min_messages=warning" "$PGBIN/psql" -h 127.0.0.1 -U postgres -v ON_ERROR_STOP=1 -q "$@"; }

if ! runuser -u postgres -- "$PGBIN/pg_ctl" -D "$PGDATA" status >/dev/null 2>&1; then
  # Debian's own cluster would hold the port.
  command -v pg_lsclusters >/dev/null && pg_lsclusters -h | awk '$4 == "online" {print $1, $2}' |
    while read -r version cluster; do pg_ctlcluster "$version" "$cluster" stop; done
  rm -rf "$PGDATA"; install -d -o postgres "$PGDATA"
  runuser -u postgres -- "$PGBIN/initdb" -D "$PGDATA" -A trust -U postgres >/dev/null
  runuser -u postgres -- "$PGBIN/pg_ctl" -D "$PGDATA" -l "$PGDATA/log" -w \
    -o "-c listen_addresses=127.0.0.1 -p 5432 -k /tmp" start >/dev/null
fi

# One database per folder the program opens: <data path>dbf\ and <data path>dbf<company>\ (the data
# path is line 1 of dalrilix.ini), and the licence store named in c:\cospivasp\dalrilix.ini.
for db in 'C:\FP\dbf\' 'C:\FP\dbf01\' 'C:\FP\dbf02\'; do
  psql_ -d postgres -c "DROP DATABASE IF EXISTS \"$db\"" -c "CREATE DATABASE \"$db\""
  psql_ -d "$db" -f "$here/DalriLix/db/schema.sql"
done
psql_ -d postgres -c "DROP DATABASE IF EXISTS zaltarex" -c "CREATE DATABASE zaltarex"
psql_ -d zaltarex -f "$here/DalriLix/db/zaltarex.sql"

start_() { # port, command...
  if ! (exec 3<>/dev/tcp/127.0.0.1/$1) 2>/dev/null; then
    "${@:2}" &
    for _ in $(seq 50); do (exec 3<>/dev/tcp/127.0.0.1/$1) 2>/dev/null && break; sleep 0.1; done
  fi
}
start_ 5435 python3 "$here/stubs/foxpro-sql/proxy.py" 5435 5432
start_ 8089 python3 "$here/stubs/licence-server/server.py" 8089
export http_proxy=http://127.0.0.1:8089
