#!/usr/bin/env bash
# Installs what the build and the tests need (Mono, Xvfb, gcc), builds, and runs the tests under Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null || ! command -v gcc >/dev/null; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete xvfb xauth gcc >/dev/null
fi
dotnet build tests/RemoteDesktop.Tests -nologo -v q -clp:ErrorsOnly
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
MONO_IOMAP=all timeout 900 xvfb-run -a -s "-screen 0 1400x900x24" mono "$runner" tests/RemoteDesktop.Tests/bin/Debug/RemoteDesktop.Tests.dll -parallel none -noshadow
