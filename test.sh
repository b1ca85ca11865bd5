#!/usr/bin/env bash
# Installs what a new machine lacks, builds every part and runs every test.
set -u
cd "$(dirname "$0")"
need=""
for p in mono-complete xvfb xauth unzip zip; do
  dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null || exit 1
fi
export MONO_IOMAP=all
passed=0; failed=0; status=0
for proj in 003_CustomizedDataGrid/tests/CustomizedDataGrid.Tests.csproj 001_Update/tests/Update.Tests.vbproj 002_Outlook/tests/Outlook.Tests.vbproj; do
  out=$(xvfb-run -a dotnet test "$proj" 2>&1); rc=$?
  echo "$out"
  line=$(echo "$out" | grep -E "(Passed|Failed)! +- " | tail -1)
  p=$(echo "$line" | sed -n 's/.*Passed: *\([0-9]*\).*/\1/p'); f=$(echo "$line" | sed -n 's/.*Failed: *\([0-9]*\).*/\1/p')
  passed=$((passed + ${p:-0})); failed=$((failed + ${f:-0}))
  if [ $rc -ne 0 ] || [ -z "$line" ]; then status=1; [ "${f:-0}" = 0 ] && failed=$((failed + 1)); fi
done
echo "$passed passed, $failed failed"
exit $status
