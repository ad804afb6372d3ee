# Sourced by test.sh and start.sh: installs what is missing, builds everything and the stand-ins,
# starts PostgreSQL with the login dbadmin (password dbadmin) and the databases dbadmin and
# dbadmin_test, starts the SQL Server stand-in on 127.0.0.1:$STANDIN_PORT and makes a display
# (Xvfb) when there is none. Whatever it starts ends with the shell.
set -e
ROOT=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
BUILD="$ROOT/build"
mkdir -p "$BUILD/stubs"

missing=()
command -v mono >/dev/null && command -v mcs >/dev/null || missing+=(mono-devel)
command -v Xvfb >/dev/null || missing+=(xvfb)
command -v xdotool >/dev/null || missing+=(xdotool)
command -v gcc >/dev/null || missing+=(gcc)
command -v pg_ctlcluster >/dev/null && ls /usr/lib/postgresql/*/bin/postgres >/dev/null 2>&1 || missing+=(postgresql)
if [ ${#missing[@]} -gt 0 ]; then
  apt-get update -q >/dev/null
  DEBIAN_FRONTEND=noninteractive apt-get install -y -q "${missing[@]}" >/dev/null
fi

dotnet build "$ROOT/DbAdmin.sln" -nologo -v q
dotnet build "$ROOT/stubs/SqlServer/SqlServerStandIn.csproj" -nologo -v q -o "$BUILD/standin"

gcc -shared -fPIC -O2 -o "$BUILD/stubs/libUser32.so" "$ROOT/stubs/user32/user32.c"
cp "$BUILD/stubs/libUser32.so" "$BUILD/stubs/libuser32.so"
export LD_LIBRARY_PATH="$BUILD/stubs${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}"
export MONO_IOMAP=all

PIDS=()
PG_STARTED=
cleanup() {
  for p in "${PIDS[@]}"; do kill "$p" 2>/dev/null || true; done
  if [ -n "$PG_STARTED" ]; then pg_ctlcluster $PG_STARTED stop || true; fi
}
trap cleanup EXIT

read -r pgver pgname pgstatus < <(pg_lsclusters -h | awk '{print $1, $2, $4}' | head -n 1)
if [ -z "${pgver:-}" ]; then
  pgver=$(ls /usr/lib/postgresql | sort -n | tail -n 1)
  pg_createcluster "$pgver" main >/dev/null
  pgname=main pgstatus=down
fi
if [ "$pgstatus" != online ]; then
  pg_ctlcluster "$pgver" "$pgname" start
  PG_STARTED="$pgver $pgname"
fi
psql_admin() { runuser -u postgres -- psql -qtAc "$1"; }
[ "$(psql_admin "select 1 from pg_roles where rolname = 'dbadmin'")" = 1 ] || psql_admin "create role dbadmin login superuser password 'dbadmin'"
for db in dbadmin dbadmin_test; do
  [ "$(psql_admin "select 1 from pg_database where datname = '$db'")" = 1 ] || psql_admin "create database $db owner dbadmin"
done

STANDIN_PORT=${STANDIN_PORT:-1433}
dotnet "$BUILD/standin/SqlServerStandIn.dll" "$STANDIN_PORT" >"$BUILD/standin.log" 2>&1 &
PIDS+=($!)
for _ in $(seq 50); do (echo >"/dev/tcp/127.0.0.1/$STANDIN_PORT") 2>/dev/null && break; sleep 0.2; done
if [ -z "${DISPLAY:-}" ]; then
  n=90
  while [ -e "/tmp/.X11-unix/X$n" ] || [ -e "/tmp/.X$n-lock" ]; do n=$((n + 1)); done
  Xvfb ":$n" -screen 0 1280x900x24 >/dev/null 2>&1 &
  PIDS+=($!)
  export DISPLAY=":$n"
  sleep 1
fi
