#!/usr/bin/env bash
# Builds all four parts and runs every test project under Mono (in Xvfb when there is no display),
# each in a fresh working folder laid out as start.sh does. Ends with "N passed, N failed".
set -u
here=$(cd "$(dirname "$0")" && pwd)
cd "$here"
dotnet build 002_ComctlLib/src/ComctlLib.csproj -nologo -v q || exit 1
packages=${NUGET_PACKAGES:-$HOME/.nuget/packages}
runner="$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
on_display() { if [ -n "${DISPLAY:-}" ]; then "$@"; else xvfb-run -a -s "-screen 0 1280x1024x24" "$@"; fi; }
passed=0; failed=0
for prog in 001 003 004; do
  dotnet build "${prog}_Project1/tests/Project1.Tests.vbproj" -nologo -v q || exit 1
  # xunit runs in the test folder; the driver's folder (INET32_DIR) is a fresh one
  bin="$here/${prog}_Project1/tests/bin/Debug/net48"
  work=$(mktemp -d)
  stubs/lay_files.sh "$work"
  stubs/lay_files.sh "$bin"
  out="$work/xunit.log"
  (cd "$bin" && INET32_DIR="$work" MONO_IOMAP=all on_display timeout 1200 mono "$runner" "$bin/Project1.Tests.dll" -parallel none -noshadow) 2>&1 | tee "$out"
  line=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' "$out" | tail -1)
  if [ -z "$line" ]; then echo "$prog: the test run did not finish"; failed=$((failed + 1)); continue; fi
  set -- $(echo "$line" | tr -dc '0-9 ')
  passed=$((passed + $1 - $2 - $3 - $4)); failed=$((failed + $2 + $3))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
