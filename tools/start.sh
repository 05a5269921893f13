#!/bin/bash
# Starts the SQL Server stand-in (if nothing listens on its port yet) and then Zalrevik under Xvfb and Mono.
# Usage: bash tools/start.sh [login password [OPTION params…]]
set -e
cd "$(dirname "$0")/.."
ROOT=$PWD
PORT=1433
DATA=${ZALREVIK_DATA:-$HOME/.zalrevik-db}
APP=LORVAVEX.MINETRA.Satelites.Zalrevik.Forms/src/bin/Debug/net48
dotnet build stubs/SqlServer/SqlServerStandIn.csproj -c Release -nologo -v q
dotnet build stubs/Services/Services.csproj -c Release -nologo -v q
[ -f $APP/Zalrevik.exe ] || dotnet build Zalrevik.sln -nologo -v q
if ! (echo > /dev/tcp/127.0.0.1/$PORT) 2>/dev/null; then
  LOAD=""; [ -d "$DATA" ] || LOAD="--load-dir $ROOT/database"
  mkdir -p "$DATA"
  nohup dotnet stubs/SqlServer/bin/Release/net10.0/SqlServerStandIn.dll --port $PORT --data "$DATA" $LOAD > "$DATA/server.log" 2>&1 &
  for i in $(seq 1 60); do (echo > /dev/tcp/127.0.0.1/$PORT) 2>/dev/null && break; sleep 0.5; done
fi
if ! (echo > /dev/tcp/127.0.0.1/8085) 2>/dev/null; then
  mkdir -p "$DATA/services"
  nohup dotnet stubs/Services/bin/Release/net10.0/Services.dll 8085 "$DATA/services" > "$DATA/services.log" 2>&1 &
fi
cd $APP
export MONO_IOMAP=all
if [ -n "$DISPLAY" ]; then exec mono Zalrevik.exe "$@"; else exec xvfb-run -a mono Zalrevik.exe "$@"; fi
