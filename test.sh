#!/usr/bin/env bash
# Builds the resource library, the stand-ins, the program and the tests, then runs the tests
# under Mono inside Xvfb. Extra arguments go to the xunit console runner.
set -uo pipefail
cd "$(dirname "$0")"
dotnet build tests/Tests.vbproj -nologo -v quiet || exit 1
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
export MONO_IOMAP=all
xvfb-run -a -s "-screen 0 1280x1024x24" \
  mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  tests/bin/Debug/net48/Tests.dll -noappdomain -parallel none "$@" | tee /tmp/xunit-out.txt
status=${PIPESTATUS[0]}
# The closing line in the plain form: N passed, N failed.
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' /tmp/xunit-out.txt |
  while read -r total errors failed skipped; do
    echo "$((total - errors - failed - skipped)) passed, $((failed + errors)) failed, $skipped skipped"
  done
exit "$status"
