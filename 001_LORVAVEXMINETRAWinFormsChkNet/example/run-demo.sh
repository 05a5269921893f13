#!/bin/bash
# Runs the example host against the products-service stand-in (stubs/Services) on 127.0.0.1:8085, in three
# rounds: a satellite that is offered and not installed is installed (xCNC270010); a newer version of it is
# offered and the installed one is backed up and replaced (xCNC280010); a version whose download fails shows
# its download step as interrupted. Everything happens under WORK (default /tmp/chknet-demo).
set -e
root=$(cd "$(dirname "$0")/../.." && pwd)
work=${1:-/tmp/chknet-demo}
dotnet build "$root/stubs/Services/Services.csproj" -nologo -v q -clp:NoSummary
dotnet build "$root/001_LORVAVEXMINETRAWinFormsChkNet/example/ChkNetExample.vbproj" -nologo -v q -clp:NoSummary
rm -rf "$work" && mkdir -p "$work/data/products" "$work/app" "$work/sat"
cp -r "$root/001_LORVAVEXMINETRAWinFormsChkNet/example/bin/Debug/net48/." "$work/app/"

# The satellite: a tiny program that answers the CHK run the installer starts, in two versions.
satellite() {
  printf 'class P { static void Main(string[] a) { System.Console.WriteLine("Demo %s: " + string.Join(" ", a)); } }' "$1" > "$work/sat/Demo.cs"
  mcs -out:"$work/sat/Demo.exe" "$work/sat/Demo.cs" >/dev/null
  echo "Demo $1" > "$work/sat/Demo.txt"
  rm -f "$work/data/products/"Demo_*.zip
  (cd "$work/sat" && zip -q "$work/data/products/Demo_$1.zip" Demo.exe Demo.txt)
}

dotnet "$root/stubs/Services/bin/Debug/net10.0/Services.dll" 8085 "$work/data" > "$work/services.log" 2>&1 &
services=$!
trap 'kill $services' EXIT
sleep 2
run() { (cd "$work/app" && MONO_IOMAP=all xvfb-run -a mono ChkNetExample.exe --auto "$@"); }

echo "== 1. Demo 1.0.0.0 offered, not installed"
satellite 1.0.0.0
run
echo "== 2. Demo 1.1.0.0 offered, 1.0.0.0 installed"
satellite 1.1.0.0
run
echo "   backup: $(cd "$work/app" && ls _VersionesMinetra/VersionAnterior/ 2>/dev/null)"
echo "== 3. Broken 1.0.0.0 offered, its file can't be downloaded"
ln -s "$work/missing.zip" "$work/data/products/Broken_1.0.0.0.zip"
run install Broken 1.0.0.0
