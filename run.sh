#!/usr/bin/env bash
# The product's commands:
#   bash run.sh test      builds every project and runs every test
#   bash run.sh start     starts the SQL Server stand-in, the WebApi host and the launcher (SIMMIX plug-in)
#   bash run.sh services  starts only the SQL Server stand-in and the WebApi host (what the tests need)
set -uo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all DOTNET_CLI_TELEMETRY_OPTOUT=1 DOTNET_NOLOGO=1
services() {
  if [ -f stubs/SqlServer/SqlServer.csproj ]; then
    dotnet build -v q stubs/SqlServer/SqlServer.csproj >/dev/null || return 1
    (dotnet stubs/SqlServer/bin/Debug/SqlServer.dll 14330 db >/tmp/sqlserver.log 2>&1 &)
  else echo "SQL Server stand-in: not built yet"; fi
  if [ -f WebApi/Program.vb ] && grep -q HttpListener WebApi/*.vb 2>/dev/null; then
    dotnet build -v q WebApi/WebApi.vbproj >/dev/null || return 1
    (mono WebApi/bin/Debug/WebApi.exe >/tmp/webapi.log 2>&1 &)
  else echo "WebApi host: not built yet"; fi
  sleep 3
}
case "${1:-}" in
  test) dotnet build SIMMIX.sln -v q && dotnet test SIMMIX.sln --no-build ;;
  services) services ;;
  start)
    shift
    services || exit 1
    dotnet build SIMMIX.sln -v q >/dev/null || exit 1
    if [ -z "${DISPLAY:-}" ]; then exec xvfb-run -a -s "-screen 0 1600x1000x24" mono 010_APPLauncher/src/bin/Debug/APP_Launcher.exe "$@"
    else exec mono 010_APPLauncher/src/bin/Debug/APP_Launcher.exe "$@"; fi ;;
  *) echo "usage: bash run.sh test|start|services"; exit 2 ;;
esac
