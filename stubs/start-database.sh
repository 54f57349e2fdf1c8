#!/usr/bin/env bash
# Starts the database side of DALVIVIO: a PostgreSQL cluster of our own (stand-in for the
# practice's Microsoft SQL Server), the database dalvivio made from src/Database/*.sql when it is
# missing (--fresh: dropped and made anew with the sample rows), and the SQL Server stand-in
# (stubs/SqlServer, speaks TDS on 127.0.0.1) in front of it, started anew each time.
# Idempotent; runs as root (PostgreSQL then runs as the user postgres) or as a normal user.
set -euo pipefail
export LC_COLLATE=C

REPO="$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)"
PGDATA="${DALVIVIO_PGDATA:-/tmp/dalvivio/pgdata}"
WORK="${DALVIVIO_WORK:-/tmp/dalvivio/work}"
PGPORT="${DALVIVIO_PGPORT:-54329}"
TDSPORT="${DALVIVIO_TDS_PORT:-14330}"
mkdir -p "$WORK"
WORK="$(cd "$WORK" && pwd)"
RUN="$(dirname "$WORK")"
export DALVIVIO_PGPORT="$PGPORT" DALVIVIO_TDS_PORT="$TDSPORT"

command -v initdb >/dev/null || PATH="$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -1):$PATH"

as_pg() {
	if [ "$(id -u)" = 0 ]; then (cd / && runuser -u postgres -- "$@"); else "$@"; fi
}
if [ "$(id -u)" = 0 ] && ! id postgres >/dev/null 2>&1; then useradd -r -m postgres; fi

# 1. Cluster
mkdir -p "$PGDATA"
[ "$(id -u)" = 0 ] && chown postgres "$PGDATA" && chmod 700 "$PGDATA"
if [ ! -f "$PGDATA/PG_VERSION" ]; then
	as_pg initdb -D "$PGDATA" -U postgres -A trust -E UTF8 --locale=C.UTF-8 >/dev/null
fi
if ! as_pg pg_ctl -D "$PGDATA" status >/dev/null 2>&1; then
	as_pg pg_ctl -D "$PGDATA" -l "$PGDATA/server.log" -w -t 60 \
		-o "-p $PGPORT -k /tmp -c listen_addresses=127.0.0.1" start >/dev/null
fi

PSQL=(env PGOPTIONS="-c client_min_messages=warning" psql -X -q -h 127.0.0.1 -p "$PGPORT" -U postgres)

# 2. Database from src/Database/*.sql, when it is missing or --fresh asks for it
MADE=0
if [ "${1:-}" = --fresh ] || [ -z "$("${PSQL[@]}" -d postgres -Atc "select 1 from pg_database where datname = 'dalvivio'")" ]; then
	"${PSQL[@]}" -d postgres -v ON_ERROR_STOP=1 -c "DROP DATABASE IF EXISTS dalvivio WITH (FORCE)" \
		-c "CREATE DATABASE dalvivio TEMPLATE template0 ENCODING 'UTF8'"
	for f in "$REPO"/src/Database/*.sql; do
		[ -e "$f" ] || continue
		"${PSQL[@]}" -d dalvivio -v ON_ERROR_STOP=1 -v workdir="$WORK" -v repo="$REPO" -f "$f"
	done
	MADE=1
fi

# 3. Folders named by options; when the database was made, a copy of src/Reports into those of options 100 and 101
if "${PSQL[@]}" -d dalvivio -Atc "select 1 from optionen limit 1" >/dev/null 2>&1; then
	"${PSQL[@]}" -d dalvivio -Atc "select wert from optionen where wert is not null" | while IFS= read -r v; do
		case "$v" in "$WORK"*/) mkdir -p "$v" ;; esac
	done
	if [ "$MADE" = 1 ]; then
		"${PSQL[@]}" -d dalvivio -Atc "select wert from optionen where nroption in (100, 101)" | while IFS= read -r v; do
			cp -r "$REPO/src/Reports/." "$v"
		done
	fi
fi

# 4. SQL Server stand-in: build, (re)start, wait for its port
OUT="$RUN/sqlserver-bin"
dotnet build "$REPO/stubs/SqlServer/SqlServerStandIn.vbproj" -c Release -o "$OUT" -nologo -v q >"$RUN/sqlserver-build.log" 2>&1 \
	|| { cat "$RUN/sqlserver-build.log"; exit 1; }
PIDFILE="$RUN/sqlserver.pid"
if [ -f "$PIDFILE" ] && grep -qs SqlServerStandIn "/proc/$(cat "$PIDFILE")/cmdline"; then
	kill "$(cat "$PIDFILE")"
	for _ in $(seq 50); do kill -0 "$(cat "$PIDFILE")" 2>/dev/null || break; sleep 0.1; done
fi
setsid nohup dotnet "$OUT/SqlServerStandIn.dll" >"$RUN/sqlserver.log" 2>&1 </dev/null &
echo $! >"$PIDFILE"
for _ in $(seq 300); do
	if grep -q "listening on" "$RUN/sqlserver.log" && (exec 3<>"/dev/tcp/127.0.0.1/$TDSPORT") 2>/dev/null; then
		echo "database ready: PostgreSQL 127.0.0.1:$PGPORT, SQL Server stand-in 127.0.0.1:$TDSPORT"
		exit 0
	fi
	kill -0 "$(cat "$PIDFILE")" 2>/dev/null || break
	sleep 0.2
done
echo "SQL Server stand-in did not start, see $RUN/sqlserver.log" >&2
tail -20 "$RUN/sqlserver.log" >&2
exit 1
