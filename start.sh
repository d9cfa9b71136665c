#!/usr/bin/env bash
# Starts the module from the example host: installs what is missing, starts MariaDB and the PDF printer, makes the
# sample databases afresh (belte, jinryo01, jinryo02, mis01) from db/schema.sql and db/sample.sql, builds, and runs
# example.exe on the display (under Xvfb when DISPLAY is unset). Arguments go to example.exe: --user ID, --pt CHART.
set -e
source "$(dirname "$0")/scripts/common.sh"
install_missing
start_mariadb
start_printer
for db in belte jinryo01 jinryo02 mis01; do
  mysql -e "DROP DATABASE IF EXISTS \`$db\`"
  make_db "$db"
done
mysql < "$ROOT/db/sample.sql"
build_all
cd "$ROOT/example/bin/Debug/net48"
run_x mono example.exe "$@"
