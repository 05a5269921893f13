#!/bin/bash
# Builds everything and runs the tests: starts Xvfb (WinForms tests) and the SQL Server stand-in
# (loaded with database/*.sql) when they are not running yet, then `dotnet test Zalrevik.sln`.
set -eo pipefail
cd "$(dirname "$0")/.."
ROOT=$PWD
PORT=${ZALREVIK_SQL_PORT:-14330}
pids=()
cleanup() { for p in "${pids[@]}"; do kill "$p" 2>/dev/null || true; done; }
trap cleanup EXIT

dotnet build stubs/SqlServer/SqlServerStandIn.csproj -c Release -nologo -v q
dotnet build stubs/Services/Services.csproj -c Release -nologo -v q
if ! xdpyinfo >/dev/null 2>&1; then
  XLOG=$(mktemp)
  Xvfb -displayfd 3 -screen 0 1280x1024x24 -nolisten tcp 3>"$XLOG.display" >"$XLOG" 2>&1 & pids+=($!)
  for i in $(seq 1 60); do [ -s "$XLOG.display" ] && break; sleep 0.5; done
  [ -s "$XLOG.display" ] || { echo "Xvfb did not start:"; cat "$XLOG"; exit 1; }
  export DISPLAY=:$(cat "$XLOG.display")
fi
if [ -z "$ZALREVIK_TEST_SQL" ]; then
  DATA=$(mktemp -d)
  dotnet stubs/SqlServer/bin/Release/net10.0/SqlServerStandIn.dll --port $PORT --data "$DATA" --load-dir database > "$DATA/server.log" 2>&1 & pids+=($!)
  for i in $(seq 1 60); do (echo > /dev/tcp/127.0.0.1/$PORT) 2>/dev/null && break; sleep 0.5; done
  export ZALREVIK_TEST_SQL="Data Source=127.0.0.1,$PORT;Initial Catalog=ZalrevikTest;User ID=sa;Password=zalrevik;"
fi
if ! (echo > /dev/tcp/127.0.0.1/8085) 2>/dev/null; then
  SDATA=$(mktemp -d)
  dotnet stubs/Services/bin/Release/net10.0/Services.dll 8085 "$SDATA" > "$SDATA/services.log" 2>&1 & pids+=($!)
fi
export MONO_IOMAP=all
dotnet build Zalrevik.sln -nologo -v q
dotnet test Zalrevik.sln --no-build -nologo
