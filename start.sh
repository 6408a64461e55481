#!/usr/bin/env bash
# Starts NorviNo: installs what is missing, starts (or reuses) the program's own MariaDB on
# 127.0.0.1:3307 with the schema, builds, and runs the program from .run/, which holds the
# C:/Dalnovio folders that MONO_IOMAP=all maps the program's C:\Dalnovio\ paths to.
# Arguments go to the program: none (FormEnvioSAP), campo <idEtiquetas> [<idEtiquetasMov>].
set -e
cd "$(dirname "$0")"
source ./db.sh
instalar
db_iniciar .run/db 3307
dotnet build src/NorviNo.vbproj -v q -nologo >/dev/null
mkdir -p ".run/C:/Dalnovio/Printers" ".run/C:/Dalnovio/ITF" ".run/C:/Dalnovio/Logs"
cd .run
MONO_IOMAP=all exec mono ../src/bin/Debug/net48/NorviNo.exe "$@"
