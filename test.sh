#!/usr/bin/env bash
# Builds every part and runs all the tests under Mono; the last line sums them up.
set -u
cd "$(dirname "$0")"
dotnet build LogParserLizard.sln || exit 1
runner="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')xunit.runner.console/2.9.3/tools/net48"
export MONO_IOMAP=all
status=0 passed=0 failed=0
for t in tests/*/bin/Debug/net48/*.Tests.dll; do
  # The runner sits beside the tests, so that the program's files go to the tests' folder.
  cp -n "$runner"/* "$(dirname "$t")"/
  out=$(xvfb-run -a mono "$(dirname "$t")/xunit.console.exe" "$t" -noshadow 2>&1) || status=1
  echo "$out"
  total=$(echo "$out" | sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' | tail -1)
  [ -n "$total" ] || { status=1; continue; }
  set -- $total
  passed=$((passed + $1 - $2 - $3 - $4)); failed=$((failed + $2 + $3))
done
echo "$passed passed, $failed failed"
exit $status
