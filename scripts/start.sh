#!/usr/bin/env bash
# Starts the servers the program needs (scripts/services.sh), builds it and runs REQUISICIONES under mono
# (under Xvfb where no display is set).
set -u
here=$(cd "$(dirname "$0")/.." && pwd); cd "$here"
mkdir -p .run && bash scripts/services.sh start mariadb tds ftp smtp || exit 1
dotnet build -nologo -v q src/REQUISICIONES.vbproj -o .run/app >.run/app-build.log 2>&1 || { grep -E "error" .run/app-build.log | sort -u; exit 1; }
. scripts/env.sh
cd "$run/cwd" && exec mono "$here/.run/app/REQUISICIONES.exe"
