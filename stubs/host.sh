#!/bin/bash
# Stand-in for the CAD: builds kaikou_Henkan, lays a selection (the first argument, else
# stubs/jwc_temp.txt) beside the exe as jwc_temp.txt, starts the exe there with mono as the CAD
# would, and after it closes prints the temp.txt that it wrote for the CAD to read back.
set -e
here=$(cd "$(dirname "$0")" && pwd)
selection=$(realpath "${1:-$here/jwc_temp.txt}")
dotnet build "$here/../src" -c Release -o "$here/../src/bin/host" >/dev/null
cd "$here/../src/bin/host"
cp "$selection" jwc_temp.txt
rm -f temp.txt
mono kaikou_Henkan.exe
if [ -f temp.txt ]; then cat temp.txt; else echo "(no temp.txt written)"; fi
