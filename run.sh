#!/usr/bin/env bash
# Builds, starts and tests the pharmacy system (see README.md).
#   ./run.sh build     build every part in Fennoren.sln
#   ./run.sh test      build, start the databases and the site, run all tests, stop what it started
#   ./run.sh db        start the databases and leave them running (Ctrl-C stops them)
#   ./run.sh desktop   build, start the databases and the shop program (main window MDIForm; Xvfb without a display)
#   ./run.sh service   build, start the databases and the StockNSale web service on 127.0.0.1:$SERVICE_PORT (8081)
#   ./run.sh web       build, start the databases and the PharmaNet site on 127.0.0.1:$WEB_PORT (8080)
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$PWD
RUN=${RUN_DIR:-$ROOT/.run}
# Ports: a second copy (a developer's own) may set others.
export DB_PORT=${DB_PORT:-3306} SQL_PORT=${SQL_PORT:-1433} WEB_PORT=${WEB_PORT:-8080} SERVICE_PORT=${SERVICE_PORT:-8081}
export DSHOP_DATASOURCE=${DSHOP_DATASOURCE:-127.0.0.1,$SQL_PORT}
mkdir -p "$RUN"
export MONO_IOMAP=all
export DSHOP_SA_PASSWORD=${DSHOP_SA_PASSWORD:-YOUR_PASSWORD}
PIDS=()
stop_started() { for p in "${PIDS[@]}"; do kill "$p" 2>/dev/null || true; done; wait 2>/dev/null || true; }
trap stop_started EXIT

build() { dotnet build "$ROOT/Fennoren.sln" -v q -nologo; }

# MariaDB with a private data folder on 127.0.0.1:$DB_PORT; $1 = data folder, made afresh when absent.
start_mariadb() {
  local data=$1 sock=$RUN/mariadb.sock
  if mariadb-admin --socket="$sock" ping >/dev/null 2>&1; then return; fi
  local fresh=0
  if [ ! -d "$data/mysql" ]; then
    mariadb-install-db --user=root --datadir="$data" --lower-case-table-names=1 >"$RUN/mariadb-install.log" 2>&1
    fresh=1
  fi
  mariadbd --no-defaults --user=root --datadir="$data" --socket="$sock" --port="$DB_PORT" \
    --bind-address=127.0.0.1 --skip-log-bin --skip-name-resolve --lower-case-table-names=1 --max-connections=1000 >"$RUN/mariadb.log" 2>&1 &
  PIDS+=($!)
  for _ in $(seq 100); do mariadb-admin --socket="$sock" ping >/dev/null 2>&1 && break; sleep 0.2; done
  if [ $fresh = 1 ]; then
    # The users the program's connection strings name (Util.DataAccess.vb: sa and YOUR_USER).
    mariadb --socket="$sock" -e "
      CREATE USER 'sa'@'%' IDENTIFIED BY '$DSHOP_SA_PASSWORD'; GRANT ALL ON *.* TO 'sa'@'%' WITH GRANT OPTION;
      CREATE USER 'YOUR_USER'@'%' IDENTIFIED BY '$DSHOP_SA_PASSWORD'; GRANT ALL ON *.* TO 'YOUR_USER'@'%';"
    # db/X.sql first, then the db/X-*.sql files that add to it
    for f in "$ROOT"/db/*.sql; do case "$(basename "$f")" in *-*) ;; *) mariadb --socket="$sock" <"$f" ;; esac; done
    for f in "$ROOT"/db/*-*.sql; do if [ -e "$f" ]; then mariadb --socket="$sock" <"$f"; fi; done
  fi
}

# MDIForm names its database server dbserver.example: on this machine that is 127.0.0.1.
map_db_host() {
  grep -qs "dbserver.example" /etc/hosts || echo "127.0.0.1 dbserver.example" >>/etc/hosts
}

# The SQL Server stand-in (stubs/SqlServer) on 127.0.0.1:$SQL_PORT, handing statements on to MariaDB.
start_sqlserver() {
  if (exec 3<>/dev/tcp/127.0.0.1/$SQL_PORT) 2>/dev/null; then return; fi
  [ -f "$ROOT/stubs/SqlServer/bin/Debug/SqlServer.exe" ] || return 0
  mono "$ROOT/stubs/SqlServer/bin/Debug/SqlServer.exe" --port "$SQL_PORT" --mariadb 127.0.0.1:"$DB_PORT" >"$RUN/sqlserver.log" 2>&1 &
  PIDS+=($!)
  for _ in $(seq 100); do (exec 3<>/dev/tcp/127.0.0.1/$SQL_PORT) 2>/dev/null && break; sleep 0.2; done
}

# Debian's xsp4, patched to start on Mono 6.8 (stubs/Xsp), with the vbnc stand-in on PATH.
xsp_host() {
  mkdir -p "$RUN/xsp"
  mono "$ROOT/stubs/Xsp/Patch/bin/Debug/XspPatch.exe" /usr/lib/mono/4.5/xsp4.exe "$RUN/xsp"
  cp "$ROOT/stubs/Xsp/TlsShim/bin/Debug/XspTlsShim.dll" "$RUN/xsp/"
}
xsp_start() {  # $1 = port, $2 = application path, $3 = folder; $4 = log name
  PATH="$ROOT/stubs/Xsp:$PATH" MONO_PATH="$RUN/xsp" MONO_ASPNET_WEBCONFIG_CACHESIZE=2000 \
    mono "$RUN/xsp/xsp4.exe" --nonstop --address 127.0.0.1 --port "$1" --applications "$2:$3" >"$RUN/$4.log" 2>&1 &
  PIDS+=($!)
  for _ in $(seq 100); do (exec 3<>/dev/tcp/127.0.0.1/"$1") 2>/dev/null && break; sleep 0.2; done
}

# The PharmaNet site on http://127.0.0.1:$WEB_PORT/StockAndSales/Start.aspx (laid out before xsp starts:
# xsp4 stops when bin/ or web.config changes under it).
start_web() {
  xsp_host
  rm -rf "$RUN/site"; "$ROOT/stubs/Xsp/layout-site.sh" "$RUN/site" >/dev/null
  xsp_start "$WEB_PORT" /StockAndSales "$RUN/site" web
}

# The StockNSale service (007) on http://127.0.0.1:$SERVICE_PORT/StockNSale.asmx
start_service() {
  xsp_host
  rm -rf "$RUN/service"; DSHOP_DATASOURCE=127.0.0.1,$SQL_PORT "$ROOT/stubs/Xsp/layout-service.sh" "$RUN/service" >/dev/null
  xsp_start "$SERVICE_PORT" / "$RUN/service" service
}

run_tests() {
  rm -rf "$RUN/TestResults"
  local rc=0
  local x=(); [ -n "${DISPLAY:-}" ] || x=(xvfb-run -a)   # the desktop forms need a display
  # one test project at a time: they share the databases and the site
  "${x[@]}" dotnet test "$ROOT/Fennoren.sln" --no-build -v q --nologo -m:1 \
    --logger "trx" --results-directory "$RUN/TestResults" || rc=$?
  return $rc
}

case "${1:-}" in
  build) build ;;
  test)
    build
    rm -rf "$RUN/testdb"
    map_db_host
    start_mariadb "$RUN/testdb"
    start_sqlserver
    start_web
    run_tests ;;
  db)
    start_mariadb "$RUN/db"
    start_sqlserver
    echo "MariaDB on 127.0.0.1:$DB_PORT, SQL Server stand-in on 127.0.0.1:$SQL_PORT; Ctrl-C stops"; wait ;;
  desktop)
    build
    map_db_host
    start_mariadb "$RUN/db"
    start_sqlserver
    x=(); [ -n "${DISPLAY:-}" ] || x=(xvfb-run -a)
    LANG=en_GB.UTF-8 "${x[@]}" mono "$ROOT/024_FennorenWinDShopaidHelper/src/bin/Debug/Fennoren.Win.DShopaid.Helper.exe" ;;
  web)
    build
    start_mariadb "$RUN/db"
    start_sqlserver
    start_web
    echo "PharmaNet on http://127.0.0.1:$WEB_PORT/StockAndSales/Start.aspx; Ctrl-C stops"; wait ;;
  service)
    build
    start_mariadb "$RUN/db"
    start_sqlserver
    start_service
    echo "StockNSale on http://127.0.0.1:$SERVICE_PORT/StockNSale.asmx; Ctrl-C stops"; wait ;;
  *) echo "usage: $0 build|test|db|desktop|web|service" >&2; exit 2 ;;
esac
