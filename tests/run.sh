#!/usr/bin/env bash
# Builds the program, its tests and the stand-ins, starts a config tool and a data gateway stand-in
# on two pseudo-terminal lines and the server stand-in, then runs the tests under Mono on a
# virtual display.
set -uo pipefail
cd "$(dirname "$0")"
root=..
dotnet build App.Tests.vbproj -nologo -v q || exit 1
dotnet build $root/stubs/DeviceStandIn/DeviceStandIn.vbproj -nologo -v q || exit 1
dotnet build $root/stubs/ServerStandIn/ServerStandIn.vbproj -nologo -v q || exit 1
mkdir -p $root/stubs/bin
gcc -shared -fPIC -o $root/stubs/bin/ptyshim.so $root/stubs/ptyshim.c -ldl || exit 1

run=$(mktemp -d "${TMPDIR:-/tmp}/datalogger-tests.XXXXXX")
pids=()
trap 'kill "${pids[@]}" 2>/dev/null; wait 2>/dev/null; rm -rf "$run"' EXIT
export SERVER_PORT=${SERVER_PORT:-18090}
export XDG_DATA_HOME="$run/data"   # saved settings start from their defaults each run
mono $root/stubs/ServerStandIn/bin/Debug/net48/ServerStandIn.exe "$SERVER_PORT" >"$run/server.log" 2>&1 &
pids+=($!)
# TLS on 127.0.0.1:443 in front of it, for the data gateway's Test Remote Connection (https, no port).
$root/stubs/serve-tls.sh "$SERVER_PORT" >"$run/tls.log" 2>&1 &
pids+=($!)
for i in $(seq 100); do grep -q '^serve-tls: https' "$run/tls.log" && break; kill -0 $! 2>/dev/null || break; sleep 0.1; done
grep -q '^serve-tls: https' "$run/tls.log" || cat "$run/tls.log" >&2
for kind in config gateway; do
  socat pty,raw,echo=0,link="$run/$kind-prog" pty,raw,echo=0,link="$run/$kind-dev" &
  pids+=($!)
  for i in $(seq 50); do [ -e "$run/$kind-dev" ] && break; sleep 0.1; done
  mono $root/stubs/DeviceStandIn/bin/Debug/net48/DeviceStandIn.exe "$run/$kind-dev" $kind "127.0.0.1:$SERVER_PORT" >"$run/$kind.log" 2>&1 &
  pids+=($!)
done
export DEVICE_CONFIG_TOOL="$run/config-prog" DEVICE_GATEWAY="$run/gateway-prog"
sleep 1

runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
LD_PRELOAD="$(cd $root/stubs/bin && pwd)/ptyshim.so" MONO_IOMAP=all timeout 1500 xvfb-run -a -s "-screen 0 1280x1024x24" \
  mono "$runner" bin/Debug/net48/App.Tests.dll -noshadow -parallel none "$@" 2>&1 | tee "$run/out"
summary=$(grep -E "Total: [0-9]+" "$run/out" | tail -n 1)
[ -n "$summary" ] || { echo "0 passed, 1 failed"; exit 1; }
total=$(sed -E 's/.*Total: ([0-9]+).*/\1/' <<<"$summary")
failed=$(sed -E 's/.*Failed: ([0-9]+).*/\1/' <<<"$summary")
errors=$(sed -E 's/.*Errors: ([0-9]+).*/\1/' <<<"$summary")
echo "$((total - failed)) passed, $((failed + errors)) failed"
[ "$failed" = 0 ] && [ "$errors" = 0 ]
