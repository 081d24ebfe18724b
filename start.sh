#!/usr/bin/env bash
# Starts one program of the suite from bin/: bash start.sh NAME [ARGS]
set -euo pipefail
root="$(cd "$(dirname "$0")" && pwd)"
name="$1"; shift
export MONO_IOMAP=all
if [ -d "$root/registry" ]; then
  export MONO_REGISTRY_PATH="$root/bin/registry"
  [ -d "$MONO_REGISTRY_PATH" ] || cp -r "$root/registry" "$MONO_REGISTRY_PATH"
fi
case "$name" in
  PatchInstaller) exe=PatchInstaller.exe; window=no ;;
  *) echo "unknown program: $name" >&2; exit 2 ;;
esac
run=(mono "$root/bin/$exe")
[ "$window" = yes ] && [ -z "${DISPLAY:-}" ] && run=(xvfb-run -a "${run[@]}")
exec "${run[@]}" "$@"
