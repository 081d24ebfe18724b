#!/usr/bin/env bash
# Restores and builds Galtarix.sln into bin/, then runs every test assembly under Mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build Galtarix.sln -nologo -v:q -clp:ErrorsOnly
runner="$(find "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3" -name xunit.console.exe -path '*net48*' | head -1)"
registry="$(mktemp -d)"
trap 'rm -rf "$registry"' EXIT
# Mono keeps HKLM under MONO_REGISTRY_PATH and HKCU under $HOME/.mono/registry: both start empty for the tests.
export MONO_REGISTRY_PATH="$registry/machine" MONO_IOMAP=all
cd bin
status=0
HOME="$registry" xvfb-run -a mono "$runner" Galtarix.Tests.CS.dll Galtarix.Tests.VB.dll -noshadow -parallel none | tee "$registry/out.txt" || status=$?
awk '/GRAND TOTAL:/ { print "tests: " $3 - $4 - $5 - $6 " passed, " $4 + $5 " failed, " $6 " skipped" }' "$registry/out.txt"
exit $status
