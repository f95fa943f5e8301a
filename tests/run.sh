#!/usr/bin/env bash
# Builds both programs, the library and the tests, then runs each part's tests under Xvfb
# with the radio stand-in (an M60) on a serial link.
set -uo pipefail
cd "$(dirname "$0")/.."
[ -n "${DISPLAY:-}" ] || exec xvfb-run -a -s "-screen 0 1400x900x24" bash tests/run.sh
export LANG=ja_JP.UTF-8
runner=~/.nuget/packages/nunit.consolerunner/3.16.3/tools/nunit3-console.exe
passed=0 failed=0 status=0
for part in 002 001; do
  dir=tests/DPM60win$part.Tests
  [ -d "$dir" ] || continue
  dotnet build "$dir" -nologo -v q || exit 1
  out=$(mktemp)
  for try in 1 2; do
    stubs/radio.sh -s 1234 -v 0105 -p 0011223344AA:PhoneA -p 0011223344BB:HeadsetB -- \
      mono "$runner" "$dir/bin/Debug/net48/DPM60win$part.Tests.dll" --noresult 2>&1 | tee "$out"
    rc=${PIPESTATUS[0]}
    # Now and then Mono cannot open the X display at all; such a run is tried once more.
    grep -aq "Could not open display" "$out" || break
  done
  [ "$rc" -eq 0 ] || status=1
  line=$(grep -a "Test Count:" "$out" | tail -1)
  passed=$((passed + $(sed 's/.*Passed: \([0-9]*\).*/\1/' <<<"$line")))
  failed=$((failed + $(sed 's/.*Failed: \([0-9]*\).*/\1/' <<<"$line")))
  rm -f "$out"
done
echo "$passed passed, $failed failed"
exit $status
