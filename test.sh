#!/usr/bin/env bash
# Builds DaldaLin, its stand-ins and its tests, and runs every test under Mono on a virtual display.
set -euo pipefail
source "$(dirname "$0")/stubs/environment.sh"
project=$here/tests/DaldaLin.Tests/DaldaLin.Tests.vbproj
dotnet build "$project" -nologo -v:q
# The machine hive in test-registry, and the current user's, which Mono keeps in the home folder, in test-home.
rm -rf "$work/test-registry" "$work/test-home"
export MONO_REGISTRY_PATH=$work/test-registry
runner=$(dotnet msbuild "$project" -getProperty:NuGetPackageRoot)xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
status=0
xvfb-run -a env "${wizard_env[@]}" HOME="$work/test-home" mono "$runner" "$here/tests/DaldaLin.Tests/bin/Debug/net48/DaldaLin.Tests.dll" -parallel none -noshadow "$@" | tee "$work/test.log" || status=$?
# The closing line that CI reads: "N passed, N failed".
grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' "$work/test.log" | tail -1 |
    awk -F'[:,] *' '{ print $2 - $6 - $8 " passed, " $4 + $6 " failed, " $8 " skipped" }'
exit $status
