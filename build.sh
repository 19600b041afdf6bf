#!/usr/bin/env bash
# Builds every project of ProjectNotify.slnx. "./build.sh test" then runs all tests under mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build ProjectNotify.slnx -nologo -v:q -clp:ErrorsOnly
[ "${1:-}" = test ] || exit 0
export MONO_IOMAP=all
runner=~/.nuget/packages/nunit.consolerunner/3.16.3/tools/nunit3-console.exe
set +e
# Output goes to a file, not a pipe: a test agent left behind cannot hold the run open.
timeout 3600 xvfb-run -a mono "$runner" tests/*/bin/Debug/*.Tests.dll --noresult --labels=Before --timeout=240000 --agents=1 >/tmp/nunit.out 2>&1
rc=$?
cat /tmp/nunit.out
set -e
sed -n 's/.*Test Count: [0-9]*, Passed: \([0-9]*\), Failed: \([0-9]*\).*Skipped: \([0-9]*\).*/\1 passed, \2 failed, \3 skipped/p' /tmp/nunit.out
exit $rc
