#!/usr/bin/env bash
# Quotation Linking on this machine: ./run.sh start | stop | test
#   start: builds, starts PostgreSQL with the schema and sample data, fastcgi-mono-server4 and
#          nginx on 127.0.0.1, and prints the page's URL.
#   stop:  stops all that start started.
#   test:  starts afresh, runs the tests, stops.
set -euo pipefail
root=$(cd "$(dirname "$0")" && pwd)
run=$root/.run
pg_port=55432 fcgi_port=9101 web_port=8080
url=http://127.0.0.1:$web_port/PharmacyStore/QuotationLinking.aspx
pg_bin=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -n 1)
as_postgres() { (cd / && runuser -u postgres -- "$@"); }

build() {
  (cd "$root/src" && npm ci --no-audit --no-fund --loglevel=error)
  dotnet build "$root/src/App.vbproj" -nologo -v q
}

stop() {
  [ -f "$run/nginx.pid" ] && nginx -c "$run/nginx.conf" -s quit 2>/dev/null || true
  [ -f "$run/fcgi.pid" ] && kill "$(cat "$run/fcgi.pid")" 2>/dev/null || true
  local pg; pg=$(readlink -f "$run/pg" || true)
  [ -d "$pg" ] && as_postgres "$pg_bin/pg_ctl" -D "$pg/data" -m fast -w stop >/dev/null 2>&1 || true
  [ -L "$run/pg" ] && rm -rf "$pg"
  rm -rf "$run"
}

start() {
  stop
  build
  mkdir -p "$run/pg" "$run/tmp"
  # PostgreSQL runs as the postgres user: where it cannot reach .run, its folder is in /tmp, linked from .run/pg.
  if ! as_postgres test -x "$run"; then rmdir "$run/pg" && ln -s "$(mktemp -d /tmp/quotation-linking-pg.XXXXXX)" "$run/pg"; fi
  local pg; pg=$(readlink -f "$run/pg"); chown postgres "$pg"
  as_postgres "$pg_bin/initdb" -D "$pg/data" -U postgres --auth=trust >/dev/null
  as_postgres "$pg_bin/pg_ctl" -D "$pg/data" -l "$pg/pg.log" -w start -o "-p $pg_port -k $pg -c listen_addresses=127.0.0.1" >/dev/null
  psql -h 127.0.0.1 -p $pg_port -U postgres -qc "CREATE DATABASE pharmacy"
  psql -h 127.0.0.1 -p $pg_port -U postgres -d pharmacy -q -v ON_ERROR_STOP=1 -f "$root/db/schema.sql" -f "$root/db/sample.sql" >/dev/null
  fastcgi-mono-server4 /applications=/:"$root/src" /socket=tcp:127.0.0.1:$fcgi_port >"$run/fcgi.log" 2>&1 &
  echo $! >"$run/fcgi.pid"
  sed "s|@RUN@|$run|g; s|@ROOT@|$root/src|g; s|@WEB@|$web_port|; s|@FCGI@|$fcgi_port|" "$root/nginx.conf" >"$run/nginx.conf"
  nginx -c "$run/nginx.conf"
  for _ in $(seq 60); do
    [ "$(curl -s -o /dev/null -w '%{http_code}' "http://127.0.0.1:$web_port/Login.aspx")" = 200 ] && break; sleep 1
  done
  echo "Quotation Linking: $url"
}

case "${1:-}" in
  start) start ;;
  stop) stop ;;
  test) start; trap stop EXIT; dotnet test "$root/tests/App.Tests.vbproj" -nologo ;;
  *) echo "usage: $0 start|stop|test" >&2; exit 2 ;;
esac
