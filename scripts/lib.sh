#!/usr/bin/env bash
# Shared by the scripts: paths, installing what the machine lacks, and starting the services the
# program needs on this machine. A service that is already running is left alone; the ones
# started here are stopped again by stop_started (called on exit).
set -euo pipefail
ROOT="$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)"
RUN="$ROOT/run"
PGPORT=5433
PGDB=quaravik
export PGHOST=127.0.0.1 PGPORT PGUSER=postgres
export MONO_IOMAP=all MONO_REGISTRY_PATH="$ROOT/registry"
# The forms' font with Windows' metrics (Liberation Sans), so the forms keep their designed size.
export FONTCONFIG_FILE="$ROOT/scripts/fonts.conf"
export DOTNET_CLI_TELEMETRY_OPTOUT=1 DOTNET_NOLOGO=1
STARTED=()
mkdir -p "$RUN/log" "$RUN/outbox" "$RUN/ftp"

log() { echo "[scripts] $*" >&2; }
listening() { (echo > "/dev/tcp/127.0.0.1/$1") 2>/dev/null; }
wait_port() { for _ in $(seq 1 150); do listening "$1" && return 0; sleep 0.2; done; log "port $1 did not open"; return 1; }

install_packages() {
  local want=(mono-complete xvfb xauth postgresql cups printer-driver-cups-pdf poppler-utils openssl ca-certificates ca-certificates-mono fonts-liberation) missing=()
  for p in "${want[@]}"; do dpkg -s "$p" >/dev/null 2>&1 || missing+=("$p"); done
  if [ ${#missing[@]} -gt 0 ]; then
    log "installing ${missing[*]}"
    apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${missing[@]}" >"$RUN/log/apt.log"
  fi
}

start_display() {
  if [ -z "${DISPLAY:-}" ]; then
    export DISPLAY=:97
    if [ ! -e /tmp/.X11-unix/X97 ]; then
      Xvfb :97 -screen 0 1024x768x24 -nolisten tcp >"$RUN/log/xvfb.log" 2>&1 & STARTED+=($!)
      for _ in $(seq 1 50); do [ -e /tmp/.X11-unix/X97 ] && break; sleep 0.1; done
    fi
  fi
}

start_postgres() {
  local bin; bin="$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -n 1)"
  if [ ! -f "$RUN/pg/PG_VERSION" ]; then
    mkdir -p "$RUN/pg" && chown postgres "$RUN/pg"
    runuser -u postgres -- "$bin/initdb" -D "$RUN/pg" -U postgres --auth=trust -E UTF8 >"$RUN/log/initdb.log"
  fi
  if ! listening "$PGPORT"; then
    chown -R postgres "$RUN/pg"
    runuser -u postgres -- "$bin/pg_ctl" -D "$RUN/pg" -l "$RUN/pg/postgres.log" -w \
      -o "-p $PGPORT -k $RUN/pg -c listen_addresses=127.0.0.1" start >/dev/null
    STARTED+=("pg:$bin")
  fi
}

# The program's database, made fresh from db/schema.sql.
create_database() {
  psql -q -d postgres -c "DROP DATABASE IF EXISTS $PGDB WITH (FORCE)" -c "CREATE DATABASE $PGDB"
  psql -q -v ON_ERROR_STOP=1 -d "$PGDB" -f "$ROOT/db/schema.sql" >"$RUN/log/schema.log"
}

build() {
  for p in stubs/SqlServer stubs/SmtpRelay stubs/FtpServer tests/QuaraVik.Tests; do
    dotnet build "$ROOT/$p" -nologo -v q -clp:ErrorsOnly
  done
}

# Runs a stand-in server in the background unless its port is already taken.
start_server() { # port name dll args...
  local port=$1 name=$2 dll=$3; shift 3
  if ! listening "$port"; then
    dotnet "$ROOT/$dll" "$@" >"$RUN/log/$name.log" 2>&1 & STARTED+=($!)
    wait_port "$port"
  fi
}

start_services() {
  install_packages
  build
  start_display
  start_printer
  start_postgres
  create_database
  start_server 1433 sqlserver stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll --port 1433 \
    --pg "Host=127.0.0.1;Port=$PGPORT;Username=postgres;Database=$PGDB"
  "$ROOT/scripts/cert.sh" "$RUN/cert" >/dev/null
  start_server 587 smtp stubs/SmtpRelay/bin/Debug/net10.0/SmtpRelay.dll --outbox "$RUN/outbox" --cert "$RUN/cert/localhost.crt" --key "$RUN/cert/localhost.key"
  start_server 21 ftp stubs/FtpServer/bin/Debug/net10.0/FtpServer.dll --root "$RUN/ftp"
}

# A PDF printer (cups-pdf) as the default printer; the printed pages land in ~/PDF. Its PPD is
# Debian's without the custom page size, which Mono would list as the printer's first paper (0x0).
start_printer() {
  if ! lpstat -r 2>/dev/null | grep -q 'is running'; then
    mkdir -p /run/cups
    /usr/sbin/cupsd -f & STARTED+=($!)
    for _ in $(seq 1 50); do lpstat -r 2>/dev/null | grep -q 'is running' && break; sleep 0.2; done
  fi
  if ! lpstat -d 2>/dev/null | grep -q ': PDF$'; then
    sed '/^\*CustomPageSize True/,/^\*End/d; /CustomPageSize/d' /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd >"$RUN/PDF.ppd"
    lpadmin -p PDF -v cups-pdf:/ -P "$RUN/PDF.ppd" -E 2>/dev/null && lpadmin -d PDF
  fi
}

stop_started() {
  for s in "${STARTED[@]}"; do
    case "$s" in
      pg:*) runuser -u postgres -- "${s#pg:}/pg_ctl" -D "$RUN/pg" -m fast stop >/dev/null || true ;;
      *) kill "$s" 2>/dev/null || true ;;
    esac
  done
}
trap stop_started EXIT
