#!/usr/bin/env bash
# Builds everything and runs all tests (both test projects) with the xunit console runner on Mono
# under Xvfb. Settings go to $XDG_CONFIG_HOME (a fresh temporary folder when it is not set).
set -eo pipefail
cd "$(dirname "$0")"
dotnet build synchrocopy.slnx
export MONO_IOMAP=all
export XDG_CONFIG_HOME="${XDG_CONFIG_HOME:-$(mktemp -d)}"
xvfb-run -a mono ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe \
  002_synchrocopy/tests/bin/Debug/net48/synchrocopy.Tests.dll \
  001_fileexpdll/tests/bin/Debug/net48/file_exp_dll.Tests.dll -noshadow
