#!/bin/bash
# Starts the program here: the SqlLocalDB stand-in (if it is not running yet), then the program from
# its output folder, with the stand-in tool on PATH and the connection setting pointed at it.
set -e
cd "$(dirname "$0")"
dotnet build ConsultaFicherosConservacion.slnx -nologo -v q > /dev/null || exit 1
TOOL="$PWD/stubs/SqlLocalDB/bin/Debug"
APP="$PWD/ConsultaFicherosConservacion/bin/Debug"
PORT=$(sed -n 's/.*key="Puerto" value="\([0-9]*\)".*/\1/p' "$TOOL/SqlLocalDB.exe.config")
chmod +x "$TOOL/SqlLocalDB.exe"
export PATH="$TOOL:$PATH" MONO_IOMAP=all
mono "$TOOL/SqlLocalDB.exe" create MSSQLLocalDB -s > /dev/null
sed -i "s|connectionString=\"[^\"]*\"|connectionString=\"Data Source=127.0.0.1,$PORT;Initial Catalog=master;User ID=sa;Password=\"|" \
  "$APP/ConsultaFicherosConservacion.exe.config"
cd "$APP"
exec mono ConsultaFicherosConservacion.exe "$@"
