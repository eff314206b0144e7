#!/usr/bin/env bash
# Builds SydeLix, its stand-ins and its tests, then runs all tests under Mono.
set -e
cd "$(dirname "$0")"
dotnet build tests/SydeLix.Tests.vbproj -nologo -v q
source ./services.sh
cd tests/bin/Debug/net48
mono ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe SydeLix.Tests.dll "$@"
