#!/usr/bin/env bash
# Starts the DaldaLin wizard as a user would, on the current display, with this machine's
# stand-ins (README.md). Its arguments go to the wizard: the first is the distributor code.
set -euo pipefail
source "$(dirname "$0")/stubs/environment.sh"
dotnet build "$here/src/DaldaLin.vbproj" -nologo -v:q >/dev/null
# The installed product's registry values, copied once: what the wizard stores there lasts.
[ -d "$work/registry" ] || cp -r "$here/stubs/registry" "$work/registry"
export MONO_REGISTRY_PATH=$work/registry
cd "$here/src/bin/Debug/net48"
exec mono DaldaLin.exe "$@"
