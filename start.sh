#!/usr/bin/env bash
# Starts one program of the suite from bin/: bash start.sh NAME [ARGS]
set -euo pipefail
root="$(cd "$(dirname "$0")" && pwd)"
name="$1"; shift
export MONO_IOMAP=all
# Stand-ins for the Windows tools that programs start (msiexec, services.msc).
export PATH="$root/stubs/WindowsTools:$PATH"
if [ -d "$root/registry" ]; then
  export MONO_REGISTRY_PATH="$root/bin/registry"
  [ -d "$MONO_REGISTRY_PATH" ] || { cp -r "$root/registry" "$MONO_REGISTRY_PATH"
    grep -rl @CAPTURE@ "$MONO_REGISTRY_PATH" | xargs -d '\n' sed -i "s|@CAPTURE@|$root/bin/capture|g"; }
fi
# The capture installation that the seed points at: programs, server and local folders of the capture host stand-in.
mkdir -p "$root/bin/capture/Bin" "$root/bin/capture/Server/Config" "$root/bin/capture/Local"
# The seed of the capture server (its users, a batch waiting for the mailroom and the batch class's project), copied once.
cp -rn "$root/capture/." "$root/bin/capture/"
[ -f "$root/bin/AscentCapture.dll" ] && cp "$root/bin/AscentCapture.dll" "$root/bin/capture/Bin/ACLicClnt.dll"
case "$name" in
  PatchInstaller) exe=PatchInstaller.exe; window=no ;;
  ServerScheduler) exe=Galtarix.Server.SchedulerService.exe; window=no; service=yes ;;
  ExtractionProcess) exe=ExtractionProcess.exe; window=no ;;
  ExtractionService[1-4]) exe=Galtarix.Server.$name.exe; window=no; service=yes ;;
  ServiceConfiguration) exe=ServiceConfiguration.exe; window=yes ;;
  MailroomSvr) exe=MailroomSvr.exe; window=yes ;;
  MailroomService) exe=MailroomService.exe; window=no ;;
  KBModuleService) exe=KBModuleService.exe; window=no ;;
  ProjectBuilder) exe=ProjectBuilder.exe; window=yes ;;
  *) echo "unknown program: $name" >&2; exit 2 ;;
esac
run=(mono "$root/bin/$exe")
[ "${service:-no}" = yes ] && run=(mono-service --no-daemon "$root/bin/$exe")
[ "$window" = yes ] && [ -z "${DISPLAY:-}" ] && run=(xvfb-run -a "${run[@]}")
exec "${run[@]}" "$@"
