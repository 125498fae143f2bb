#!/usr/bin/env bash
# Starts the DaldaLin wizard as a user would, on the current display, with this machine's
# stand-ins (README.md). Its arguments go to the wizard: the first is the distributor code.
# PAYMENT_SERVER_STATE=disabled or error starts the payment server stand-in in that state.
set -euo pipefail
source "$(dirname "$0")/stubs/environment.sh"
dotnet build "$here/src/DaldaLin.vbproj" -nologo -v:q >/dev/null
dotnet build "$here/stubs/PaymentServer/PaymentServer.vbproj" -nologo -v:q >/dev/null
# The installed product's registry values, copied once: what the wizard stores there lasts.
[ -d "$work/registry" ] || cp -r "$here/stubs/registry" "$work/registry"
export MONO_REGISTRY_PATH=$work/registry
# The wizard's gateway call names the vendor's host: it reaches the stand-in as its proxy.
mono "$here/stubs/PaymentServer/bin/Debug/net48/PaymentServer.exe" 8480 8443 "$DALDALIN_CERTIFICATE" \
    "${PAYMENT_SERVER_STATE:-}" >"$work/payment-server.log" 2>&1 &
server=$!
trap 'kill $server' EXIT
export http_proxy=http://127.0.0.1:8480
sleep 1
cd "$here/src/bin/Debug/net48"
env "${wizard_env[@]}" mono DaldaLin.exe "$@"
