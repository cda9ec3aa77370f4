#!/usr/bin/env bash
# Installs what is missing (Mono, Xvfb, fonts), builds the program and its tests, and runs the tests under Mono.
set -e
cd "$(dirname "$0")"
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null || [ ! -d /usr/share/fonts/truetype/liberation ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete xvfb xauth fonts-liberation >/dev/null
fi
dotnet build tests/projPowerSDRDataTransfer.Tests/projPowerSDRDataTransfer.Tests.vbproj -c Release -v q -nologo
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
MONO_IOMAP=all xvfb-run -a mono "$runner" tests/projPowerSDRDataTransfer.Tests/bin/Release/net48/projPowerSDRDataTransfer.Tests.dll
