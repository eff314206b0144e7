#!/usr/bin/env bash
# Builds SydeLix, its stand-ins and its tests, then runs all tests under Mono.
set -e -o pipefail
cd "$(dirname "$0")"
dotnet build tests/SydeLix.Tests.vbproj -nologo -v q
source ./services.sh
cd tests/bin/Debug/net48
mono ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe SydeLix.Tests.dll "$@" | tee xunit.log
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' xunit.log |
    while read -r total errors failed skipped; do
        echo
        echo "xunit: $((total - failed - skipped)) passed, $((failed + errors)) failed, $skipped skipped"
    done
