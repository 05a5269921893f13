#!/bin/bash
# Builds the products-service stand-in (stubs/Services) and the example host, starts the stand-in on
# 127.0.0.1:8085 and runs the example once, in a new folder from mktemp: it prints what the products service
# offers this installation.
set -e
root=$(cd "$(dirname "$0")/../.." && pwd)
work=$(mktemp -d)
dotnet build "$root/stubs/Services/Services.csproj" -nologo -v q -clp:NoSummary
dotnet build "$root/LORVAVEX.MINETRA.WinForms.Chk_Net/example/ChkNetExample.vbproj" -nologo -v q -clp:NoSummary
mkdir -p "$work/data" "$work/app"
cp -r "$root/LORVAVEX.MINETRA.WinForms.Chk_Net/example/bin/Debug/net48/." "$work/app/"
dotnet "$root/stubs/Services/bin/Debug/net10.0/Services.dll" 8085 "$work/data" > "$work/services.log" 2>&1 &
services=$!
trap 'kill $services' EXIT
sleep 2
cd "$work/app"
if [ -n "$DISPLAY" ]; then MONO_IOMAP=all mono ChkNetExample.exe; else MONO_IOMAP=all xvfb-run -a mono ChkNetExample.exe; fi
