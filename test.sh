#!/usr/bin/env bash
# Builds both games and their tests, then runs every test under Xvfb with Mono.
set -eu
cd "$(dirname "$0")"
dotnet build tests/Handheld.Tests/Handheld.Tests.csproj -nologo -v q
dotnet build tests/Desktop.Tests/AppTests.vbproj -nologo -v q
runner="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
export MONO_IOMAP=all
for tests in tests/Handheld.Tests/bin/Debug/net48/Handheld.Tests.dll tests/Desktop.Tests/bin/Debug/net48/AppTests.dll; do
  (cd "$(dirname "$tests")" && xvfb-run -a mono "$runner" "$(basename "$tests")" -parallel none -noshadow)
done
