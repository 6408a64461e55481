#!/usr/bin/env bash
# Builds and runs every test: installs what is missing, starts a fresh MariaDB of its own on
# 127.0.0.1:3308 (never the program's data), loads the schema, runs the tests under Xvfb and
# stops the server.
set -e
cd "$(dirname "$0")"
source ./db.sh
instalar
pasta=$(mktemp -d)
trap 'db_parar "$pasta"; rm -rf "$pasta"' EXIT
db_iniciar "$pasta" 3308
MONO_IOMAP=all xvfb-run -a dotnet test tests/NorviNo.Tests.vbproj
