#!/usr/bin/env bash
# Starts MariaDB, loads the sample database and opens the sales invoice form
# (run it inside a desktop, or as: xvfb-run -a bash scripts/start.sh).
set -euo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
service mariadb start >/dev/null
bash db/setup.sh
dotnet build src -nologo -v q
exec mono src/bin/Debug/net48/MODOESLSUPDT.exe
