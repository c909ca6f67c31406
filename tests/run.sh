#!/usr/bin/env bash
# Builds the component and its tests, starts a MariaDB of its own on 127.0.0.1 with db/schema.sql
# loaded, and runs the xunit tests under Mono in Xvfb; stops what it started.
set -euo pipefail
cd "$(dirname "$0")/.."
work=$(mktemp -d)
port=${DMTEST_PORT:-3399}
trap 'mariadb-admin --socket="$work/db.sock" -uroot shutdown 2>/dev/null || true; rm -rf "$work"' EXIT

dotnet build tests/Tests.vbproj -c Release -nologo -v q
dotnet build stubs/Menu/Menu.vbproj -c Release -nologo -v q

mariadb-install-db --no-defaults --datadir="$work/data" --user="$(id -un)" >/dev/null
mariadbd --no-defaults --datadir="$work/data" --socket="$work/db.sock" --port="$port" \
  --bind-address=127.0.0.1 --user="$(id -un)" --skip-log-bin >"$work/db.log" 2>&1 &
for _ in $(seq 60); do mariadb-admin --socket="$work/db.sock" -uroot ping >/dev/null 2>&1 && break; sleep 0.5; done
mariadb --socket="$work/db.sock" -uroot -e "CREATE DATABASE dmtest; CREATE USER dm@'127.0.0.1' IDENTIFIED BY 'dm'; GRANT ALL ON dmtest.* TO dm@'127.0.0.1';"
mariadb --socket="$work/db.sock" -uroot dmtest < db/schema.sql

# The desktop's opener, as the tests see it: it records the files that it is given.
mkdir -p "$work/bin"
printf '#!/bin/sh\necho "$1" >> "%s/opened.txt"\n' "$work" > "$work/bin/xdg-open"
chmod +x "$work/bin/xdg-open"

export PATH="$work/bin:$PATH" DMTEST_OPENED="$work/opened.txt" MONO_IOMAP=all
export DMTEST_DSN="Server=127.0.0.1;Port=$port;Database=dmtest;Uid=dm;Pwd=dm;SslMode=None"
nuget=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
xvfb-run -a mono "$nuget/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  tests/bin/Release/net48/Tests.dll -parallel none "$@"
