#!/usr/bin/env bash
# Lays out an install folder as an installer would (RalnoRex.exe beside _ProgramFiles.evrerel, a zip
# holding RalnoRex.ini and the stand-in main program) and starts RalnoRex.exe from inside it, as a
# user does. Run it again on the same folder for a second start.
set -euo pipefail
cd "$(dirname "$0")"
dir=$(realpath -m "${1:-/tmp/RalnoRex-install}")

if [ ! -f "$dir/RalnoRex.exe" ]; then
  dotnet build src/RalnoRex.vbproj -nologo -v q
  dotnet build stubs/MainProgram/MainProgram.vbproj -nologo -v q
  stage=$(mktemp -d)
  cp stubs/MainProgram/bin/Debug/net48/MainProgram.exe "$stage/"
  printf 'MainProgram.exe\r\n' > "$stage/RalnoRex.ini"
  mkdir -p "$dir"
  (cd "$stage" && python3 -m zipfile -c "$dir/_ProgramFiles.evrerel" RalnoRex.ini MainProgram.exe)
  rm -r "$stage"
  cp src/bin/Debug/net48/RalnoRex.exe "$dir/"
fi

cd "$dir"
if [ -n "${DISPLAY:-}" ]; then mono RalnoRex.exe; else xvfb-run -a mono RalnoRex.exe; fi
