#!/usr/bin/env bash
# Starts one program on the driver stand-in:  ./start.sh 001   (or 003, 004)
# Its working folder (run/NNN, or $INET32_DIR) holds the driver's files, the notes and saved state.
set -e
here=$(cd "$(dirname "$0")" && pwd)
prog=${1:?usage: ./start.sh 001|003|004}
dotnet build "$here/${prog}_Project1/src/Project1.vbproj" -nologo -v q
work=${INET32_DIR:-$here/run/$prog}
mkdir -p "$work"
"$here/stubs/lay_files.sh" "$work"
cd "$work"
export MONO_IOMAP=all
exe="$here/${prog}_Project1/src/bin/Debug/net48/Project1.exe"
if [ -z "${DISPLAY:-}" ]; then exec xvfb-run -a -s "-screen 0 1280x1024x24" mono "$exe"; fi
exec mono "$exe"
