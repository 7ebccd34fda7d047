#!/usr/bin/env bash
# Builds mpr2svg and its tests, then runs the tests under Mono on a virtual X display.
# LANG: the code converts numbers such as "600,5" with the culture's decimal comma.
# MONO_IOMAP: the code joins paths with "\".
set -euo pipefail
cd "$(dirname "$0")"
dotnet build mpr2svg.Tests.vbproj -nologo -v quiet
packages=$(dotnet msbuild mpr2svg.Tests.vbproj -nologo -getProperty:NuGetPackageRoot)
export LANG=de_DE.UTF-8 MONO_IOMAP=all
xvfb-run -a mono "$packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" \
    bin/Debug/net48/mpr2svg.Tests.dll -parallel none
