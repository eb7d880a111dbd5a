#!/usr/bin/env bash
# The product's commands:
#   bash run.sh test      starts the services if they are not running, builds every project and runs every test
#   bash run.sh start     starts the services, then the launcher with the SIMMIX plug-in
#                         (bash run.sh start <plug-in DLL> "<plug-in name>" starts another plug-in)
#   bash run.sh services  starts the SQL Server stand-in (port 14330) and the WebApi host (port 5080)
set -uo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all DOTNET_CLI_TELEMETRY_OPTOUT=1 DOTNET_NOLOGO=1
escucha() { (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }
services() {
  if ! escucha 14330; then
    dotnet build -v q stubs/SqlServer/SqlServer.csproj >/dev/null || return 1
    (setsid dotnet stubs/SqlServer/bin/Debug/SqlServer.dll 14330 db >>/tmp/sqlserver.log 2>&1 </dev/null &)
  fi
  if ! escucha 5080; then
    dotnet build -v q WebApi/WebApi.vbproj >/dev/null || return 1
    (setsid mono WebApi/bin/Debug/WebApi.exe >>/tmp/webapi.log 2>&1 </dev/null &)
  fi
  for i in $(seq 1 30); do escucha 14330 && escucha 5080 && return 0; sleep 1; done
  echo "services did not start: see /tmp/sqlserver.log and /tmp/webapi.log"; return 1
}
case "${1:-}" in
  test)
    services || exit 1
    dotnet build SIMMIX.sln -v q || exit 1
    estado=0; registro=$(mktemp)
    # A test host left hung (no test ends for 2 minutes) is stopped and reported as crashed.
    vigilancia="--blame-hang --blame-hang-timeout 2m --blame-hang-dump-type none"
    for proyecto in tests/*/*.vbproj tests/*/*.csproj; do
      dotnet test "$proyecto" --no-build $vigilancia > "$registro" 2>&1; rc=$?
      # Under Mono a test host can end abruptly while a screen's background work runs (ZENVORIO ends the program from its
      # unhandled-exception handler), or hang or crash (libgdiplus' "corrupted double-linked list") when ZENVORIO's map screens
      # paint their progress window from a second thread (startProgressChart): a project whose host crashed, and only
      # that, is run again, four times at most.
      for vez in 1 2 3 4; do
        [ $rc -ne 0 ] && grep -q "Test host process crashed" "$registro" || break
        echo "The test host of $proyecto crashed: running it again"
        dotnet test "$proyecto" --no-build $vigilancia > "$registro" 2>&1; rc=$?
      done
      cat "$registro"
      [ $rc -eq 0 ] || estado=1
    done
    exit $estado ;;
  services) services ;;
  start)
    shift
    services || exit 1
    dotnet build SIMMIX.sln -v q >/dev/null || exit 1
    mkdir -p "d:/Temp"
    if [ -z "${DISPLAY:-}" ]; then exec xvfb-run -a -s "-screen 0 1600x1000x24" mono APP_Launcher/bin/Debug/APP_Launcher.exe "$@"
    else exec mono APP_Launcher/bin/Debug/APP_Launcher.exe "$@"; fi ;;
  *) echo "usage: bash run.sh test|start|services"; exit 2 ;;
esac
