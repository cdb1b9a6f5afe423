#!/usr/bin/env bash
# Builds every part that compiles (TaskPilot.slnx) and runs the NUnit tests under Mono and Xvfb.
# Ends with the line "N passed, N failed"; exits non-zero when the build or a test fails.
set -uo pipefail
cd "$(dirname "$0")"
dotnet build TaskPilot.slnx -c Release -nologo -v minimal || exit 1
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: *//')
runner="$packages/nunit.consolerunner/3.22.0/tools/nunit3-console.exe"
export MONO_IOMAP=all
log=$(mktemp)
xvfb-run -a mono "$runner" tests/*/bin/Release/net48/*.Tests.dll --inprocess --noresult 2>&1 | tee "$log"
summary=$(grep -E "Test Count: [0-9]+, Passed: [0-9]+, Failed: [0-9]+" "$log" | tail -1)
rm -f "$log"
passed=$(sed -E 's/.*Passed: ([0-9]+).*/\1/' <<<"$summary")
failed=$(sed -E 's/.*Failed: ([0-9]+).*/\1/' <<<"$summary")
echo "${passed:-0} passed, ${failed:-1} failed"
[ -n "$summary" ] && [ "${failed:-1}" = "0" ]
