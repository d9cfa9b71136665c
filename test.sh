#!/usr/bin/env bash
# Installs what is missing, starts MariaDB and the CUPS-PDF printer, builds everything and runs
# all tests under Xvfb. Exits non-zero on any failure.
set -e
source "$(dirname "$0")/scripts/common.sh"
install_missing
start_mariadb
start_printer
build_all
cd "$ROOT/tests/bin/Debug/net48"
run_x mono "$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" tests.dll -noappdomain -parallel none "$@"
