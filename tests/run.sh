#!/usr/bin/env bash
# Builds the program and its tests, runs them under Mono (with Xvfb when no display is set) and ends with "N passed, N failed".
set -u
cd "$(dirname "$0")/.."
dotnet build tests/Shiftplan.Tests.vbproj -v q -nologo || { echo "0 passed, 1 failed"; exit 1; }
out=tests/bin/Debug/net48
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :97 -screen 0 1600x1000x24 >/dev/null 2>&1 &
  xpid=$!
  export DISPLAY=:97
  sleep 2
fi
export MONO_IOMAP=all LANG=fr_BE.UTF-8 LC_ALL=fr_BE.UTF-8
rm -f "$out/results.xml"
( cd "$out" && timeout 1200 mono xunit.console.exe Shiftplan.Tests.dll -xml results.xml -noshadow -parallel none )
rc=$?
[ -n "${xpid:-}" ] && kill "$xpid" 2>/dev/null
if [ -f "$out/results.xml" ]; then
  passed=$(grep -o '<test [^>]*result="Pass"' "$out/results.xml" | wc -l)
  failed=$(grep -o '<test [^>]*result="Fail"' "$out/results.xml" | wc -l)
else
  passed=0; failed=1
fi
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ] && [ "$rc" -eq 0 ]
