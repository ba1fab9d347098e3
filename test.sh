#!/usr/bin/env bash
# Builds every part and runs all tests under Xvfb; prints "N passed, N failed" last.
set -o pipefail
cd "$(dirname "$0")"
dotnet build tests/Tests.vbproj -nologo -v q -clp:ErrorsOnly || exit 1
export MONO_IOMAP=all PATH="$PWD/stubs:$PATH"
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
xvfb-run -a -s "-screen 0 1280x900x24" mono "$runner" tests/bin/Debug/Tests.dll -parallel none "$@" 2>&1 | tee /tmp/pn-tests.log
rc=$?
summary=$(grep -E "Total: [0-9]+" /tmp/pn-tests.log | tail -1)
total=$(sed -E 's/.*Total: ([0-9]+).*/\1/' <<<"$summary"); failed=$(sed -E 's/.*Failed: ([0-9]+).*/\1/' <<<"$summary")
errors=$(sed -E 's/.*Errors: ([0-9]+).*/\1/' <<<"$summary")
skipped=$(sed -E "s/.*Skipped: ([0-9]+).*/\1/" <<<"$summary")
echo "$(( ${total:-0} - ${failed:-0} - ${skipped:-0} )) passed, $(( ${failed:-0} + ${errors:-0} )) failed"
exit $rc
