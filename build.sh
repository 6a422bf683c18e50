#!/usr/bin/env bash
# Builds the whole suite; `./build.sh test` also runs every test under Mono.
set -eo pipefail
cd "$(dirname "$0")"
dotnet build BusinessFile.slnx -nologo -clp:ErrorsOnly
[ "${1:-}" = test ] || exit 0
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
cd bin/Debug
MONO_IOMAP=all xvfb-run -a mono "$runner" Tests.dll -noshadow -parallel none -xml ../TestResults.xml
