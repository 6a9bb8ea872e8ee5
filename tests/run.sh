#!/usr/bin/env bash
# Builds every part and runs all tests under Mono, windows under Xvfb.
set -eu
cd "$(dirname "$0")/.."
dotnet build Security.slnx
mono stubs/RegistryDefaults/bin/Debug/net48/RegistryDefaults.exe
sh stubs/Administrators.sh
runner="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
MONO_IOMAP=all xvfb-run -a mono "$runner" tests/*/bin/Debug/net48/*.Tests.dll -parallel none
