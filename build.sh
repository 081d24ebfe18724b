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
# One runner process an assembly: Mono does not survive some test assemblies side by side in one process.
# No test AppDomain: Mono can hang unloading one while the timer thread is aborted.
for tests in Galtarix.Tests.CS.dll Galtarix.Tests.VB.dll; do
  HOME="$registry" timeout 1200 xvfb-run -a mono "$runner" "$tests" -noshadow -noappdomain -parallel none | tee -a "$registry/out.txt" || status=1
done
awk '/Total:/ { for (i = 1; i <= NF; i++) { if ($i == "Total:") t += $(i+1); if ($i == "Errors:" || $i == "Failed:") f += $(i+1); if ($i == "Skipped:") k += $(i+1) } }
  END { print "tests: " t - f - k " passed, " f + 0 " failed, " k + 0 " skipped" }' "$registry/out.txt"
exit $status
