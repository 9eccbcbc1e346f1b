#!/usr/bin/env bash
# Installs what is needed, starts the site (scripts/start.sh) and runs the tests against it.
set -euo pipefail
cd "$(dirname "$0")/.."
bash scripts/start.sh
out=$(mktemp)
status=0
dotnet test tests/AppTests.vbproj -nologo 2>&1 | tee "$out" || status=$?
summary=$(grep -E 'Failed: +[0-9]+, Passed: +[0-9]+' "$out" | tail -n 1)
echo "$(sed -E 's/.*Passed: +([0-9]+).*/\1/' <<<"$summary") passed, $(sed -E 's/.*Failed: +([0-9]+).*/\1/' <<<"$summary") failed"
rm -f "$out"
exit $status
