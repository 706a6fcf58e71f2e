#!/usr/bin/env bash
# The project's test command: installs what it needs from Debian when missing, builds the module
# and its tests, starts the SQL Server stand-in (stubs/) with the sample data, runs the tests under
# Mono and Xvfb, prints their summary and fails when one fails.
set -uo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
missing=()
command -v mono >/dev/null || missing+=(mono-complete)
command -v xvfb-run >/dev/null || missing+=(xvfb xauth)
command -v mariadbd >/dev/null || missing+=(mariadb-server)
command -v xdotool >/dev/null || missing+=(xdotool)
if [ ${#missing[@]} -gt 0 ]; then
  apt-get update -q && DEBIAN_FRONTEND=noninteractive apt-get install -y -q "${missing[@]}" || exit 1
fi
dotnet build "$root/tests" -nologo -v q || exit 1
bash "$root/stubs/sqlserver.sh" start "$root/examples/Host/sample-data.sql" || exit 1
trap 'bash "$root/stubs/sqlserver.sh" stop' EXIT
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
log=$(mktemp)
MONO_IOMAP=all xvfb-run -a mono "$packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" \
  "$root/tests/bin/Debug/net48/MODHRATNDREGS.Tests.dll" -noappdomain -parallel none | tee "$log"
status=${PIPESTATUS[0]}
read -r total errors failed skipped < <(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' "$log" | tail -1 | tr -cs '0-9' ' ')
rm -f "$log"
[ -n "$total" ] || { echo "tests: no summary from the runner"; exit 1; }
echo "$((total - failed - errors - skipped)) passed, $((failed + errors)) failed, $skipped skipped"
exit "$status"
