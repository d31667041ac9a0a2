#!/usr/bin/env bash
# Builds everything and runs every test project under Mono (in Xvfb when there is no display).
# Ends with the line "N passed, N failed"; exits non-zero when the build or any test fails.
set -u
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build All.proj -m -nologo -v:m -clp:ErrorsOnly || { echo "0 passed, 1 failed"; exit 1; }
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
[ -n "${DISPLAY:-}" ] && xrun="" || xrun="xvfb-run -a"
passed=0; failed=0; status=0
for dll in tests/*/bin/Debug/net48/*.Tests.dll; do
  out=$(timeout 1200 $xrun mono "$runner" "$dll" -parallel none -noshadow 2>&1); rc=$?
  echo "$out"
  line=$(echo "$out" | grep -E "Total: [0-9]+" | tail -1)
  if [ -z "$line" ]; then failed=$((failed + 1)); status=1; continue; fi
  total=$(echo "$line" | sed -E 's/.*Total: ([0-9]+).*/\1/')
  bad=$(echo "$line" | sed -E 's/.*Errors: ([0-9]+), Failed: ([0-9]+).*/\1 \2/' | awk '{print $1+$2}')
  skip=$(echo "$line" | sed -E 's/.*Skipped: ([0-9]+).*/\1/')
  passed=$((passed + total - bad - skip)); failed=$((failed + bad))
  [ $rc -ne 0 ] && status=1
done
echo "$passed passed, $failed failed"
exit $status
