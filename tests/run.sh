#!/bin/bash
# Builds the library, the program, the stand-ins and the tests, then runs the tests under Xvfb with
# the SqlLocalDB stand-in serving on this machine (started here and stopped by its process id).
set -u
cd "$(dirname "$0")/.."
dotnet build ConsultaFicherosConservacion.slnx -nologo -v q || exit 1
TOOL="$PWD/stubs/SqlLocalDB/bin/Debug"
OUT="$PWD/tests/bin/Debug"
chmod +x "$TOOL/SqlLocalDB.exe"
export PATH="$TOOL:$PATH" MONO_IOMAP=all
STARTED=
if ! mono "$TOOL/SqlLocalDB.exe" info MSSQLLocalDB | grep "En ejecución" >/dev/null; then
  mono "$TOOL/SqlLocalDB.exe" start MSSQLLocalDB > "$OUT/SqlLocalDB.log" 2>&1 &
  STARTED=$!
  sleep 2
fi
PACKAGES=$(dotnet nuget locals global-packages -l | sed "s/^global-packages: *//")
RUNNER="$PACKAGES/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
xvfb-run -a -s "-screen 0 1280x1024x24" mono "$RUNNER" "$OUT/ConsultaFicherosConservacion.Tests.dll" -noshadow -parallel none "$@" | tee "$OUT/xunit.log"
RC=${PIPESTATUS[0]}
[ -n "$STARTED" ] && kill "$STARTED"
TOTAL=$(sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\).*/\1 \2 \3/p' "$OUT/xunit.log" | tail -1)
set -- $TOTAL
[ $# -eq 3 ] || { echo "0 passed, 1 failed"; exit 1; }
echo "$(( $1 - $2 - $3 )) passed, $(( $2 + $3 )) failed"
exit $RC
