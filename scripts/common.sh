#!/usr/bin/env bash
# Shared by test.sh and start.sh: installs what is missing, starts MariaDB and the CUPS-PDF
# printer when they are not running, and builds every project.
set -e
ROOT=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
export MONO_IOMAP=all
DB_USER=${BELTE_DB_USER:-belte}
DB_PASS=${BELTE_DB_PASS:-belte}

install_missing() {
  local need=""
  command -v mono >/dev/null || need=1
  command -v xvfb-run >/dev/null || need=1
  command -v mariadbd >/dev/null || need=1
  command -v cupsd >/dev/null || need=1
  [ -f /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd ] || need=1
  [ -d /usr/share/fonts/truetype/nanum ] || need=1
  [ -f /usr/lib/mono/4.5/System.Windows.Forms.dll ] || need=1
  command -v gcc >/dev/null || need=1
  command -v pdfinfo >/dev/null || need=1
  if [ -n "$need" ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-devel libmono-system-windows-forms4.0-cil \
      xvfb xauth mariadb-server cups printer-driver-cups-pdf fonts-nanum gcc poppler-utils >/dev/null
  fi
}

start_mariadb() {
  if ! mysqladmin ping >/dev/null 2>&1; then
    mkdir -p /run/mysqld && chown mysql:mysql /run/mysqld
    (mysqld_safe --bind-address=127.0.0.1 --sql-mode=NO_ENGINE_SUBSTITUTION >/dev/null 2>&1 &)
    for _ in $(seq 1 60); do mysqladmin ping >/dev/null 2>&1 && break; sleep 1; done
  fi
  mysql -e "SET GLOBAL sql_mode='NO_ENGINE_SUBSTITUTION';
    CREATE USER IF NOT EXISTS '$DB_USER'@'127.0.0.1' IDENTIFIED BY '$DB_PASS';
    CREATE USER IF NOT EXISTS '$DB_USER'@'localhost' IDENTIFIED BY '$DB_PASS';
    GRANT ALL ON *.* TO '$DB_USER'@'127.0.0.1'; GRANT ALL ON *.* TO '$DB_USER'@'localhost';"
}

start_printer() {
  if ! lpstat -r 2>/dev/null | grep -q "is running"; then
    cupsd
    for _ in $(seq 1 20); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 1; done
  fi
  # PostScript goes to CUPS-PDF as it comes: Mono sends landscape pages with orientation-requested=4, and pstops
  # would turn them once more (the second page on comes out turned and cut).
  if ! grep -qs '^\*cupsFilter: "application/postscript 0 -"' /etc/cups/ppd/PDF.ppd; then
    sed 's|^\*% cupsFilter:.*|*cupsFilter: "application/postscript 0 -"|' /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd > /tmp/PDF.ppd
    lpadmin -p PDF -v cups-pdf:/ -E -P /tmp/PDF.ppd 2>/dev/null
  fi
  lpadmin -d PDF
  mkdir -p "$HOME/PDF"  # where CUPS-PDF writes (Out ${HOME}/PDF); it makes the folder only with its first file
}

# make_db NAME: creates database NAME from db/schema.sql
make_db() {
  mysql -e "CREATE DATABASE IF NOT EXISTS \`$1\` CHARACTER SET utf8mb4"
  mysql "$1" < "$ROOT/db/schema.sql"
}

build_all() {
  cd "$ROOT"
  dotnet build belteMex.sln -nologo -v q -clp:ErrorsOnly
  for out in example/bin/Debug/net48 tests/bin/Debug/net48; do
    mkdir -p "$out"
    gcc -shared -fPIC -O2 -o "$out/libUB2DEncoder.so" stubs/UB2DEncoder/UB2DEncoder.c
  done
}

run_x() {
  if [ -n "${DISPLAY:-}" ]; then "$@"; else xvfb-run -a -s "-screen 0 1600x1000x24" "$@"; fi
}
