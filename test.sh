#!/usr/bin/env bash
# Builds everything, then runs the xunit tests under Mono and Xvfb, with a fresh home folder so that
# the registry (~/.mono) and the saved games (the Personal folder) start empty.
set -o pipefail
cd "$(dirname "$0")"
dotnet build DalvaRia.slnx -nologo -v q || exit 1
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe) || exit 1
out=$(mktemp)
HOME=$(mktemp -d) MONO_IOMAP=all xvfb-run -a mono "$runner" tests/bin/Debug/net48/Tests.dll -noshadow "$@" | tee "$out"
line=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' "$out" | tail -1)
read -r total errors failed skipped < <(echo "$line" | tr -dc '0-9 ' | tr -s ' ')
[ -n "$total" ] || { echo "0 passed, 1 failed"; exit 1; }
echo "$((total - errors - failed - skipped)) passed, $((failed + errors)) failed, $skipped skipped"
[ "$((failed + errors))" -eq 0 ]
