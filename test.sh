#!/usr/bin/env bash
# Restores and builds the solution, then runs every test assembly under Mono inside Xvfb.
# Last line: "N passed, N failed".
set -u
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build Enterprise.sln -nologo -v q || { echo "0 passed, 1 failed"; exit 1; }
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
# The tests run in a home of their own: Mono's file dialog opens in the folder it last showed (~/.mono), which
# may no longer exist, and the plug-ins' saved settings live there too.
export HOME=$(mktemp -d); mkdir -p "$HOME/.config" "$HOME/.local/share"; trap 'rm -rf "$HOME"' EXIT
passed=0 failed=0
for dll in tests/*/bin/Debug/net48/*.Tests.dll; do
  out=$(timeout 900 xvfb-run -a mono "$runner" "$dll" -noshadow -parallel none 2>&1)
  echo "$out" | grep -vE '^\s*$'
  sum=$(echo "$out" | grep -E 'Total: [0-9]+' | tail -1)
  if [ -z "$sum" ]; then failed=$((failed + 1)); continue; fi
  t=$(echo "$sum" | sed -E 's/.*Total: ([0-9]+).*/\1/'); e=$(echo "$sum" | sed -E 's/.*Errors: ([0-9]+).*/\1/')
  f=$(echo "$sum" | sed -E 's/.*Failed: ([0-9]+).*/\1/'); s=$(echo "$sum" | sed -E 's/.*Skipped: ([0-9]+).*/\1/')
  passed=$((passed + t - f - s)); failed=$((failed + f + e))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
