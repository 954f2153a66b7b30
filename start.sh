#!/usr/bin/env bash
# ./start.sh [gateway]
# Builds the program and the stand-ins, starts a stand-in radio (a config tool, or a data gateway
# with "gateway") on one end of a socat pseudo-terminal pair, points the program's saved serial
# port (My.Settings.LastSerialPortName) at the other end, and runs the program under Mono (under
# xvfb-run when there is no display). Stops what it started when the program ends.
set -uo pipefail
root="$(cd "$(dirname "$0")" && pwd)"
kind=config
[ "${1:-}" = gateway ] && kind=gateway
server_port="${SERVER_PORT:-8080}"   # the server stand-in's HTTP port (the gateway's ATSOCKET1)

run=$(mktemp -d "${TMPDIR:-/tmp}/datalogger.XXXXXX")
pids=()
app_pid=
cleanup() {
    [ -n "$app_pid" ] && kill -- -"$app_pid" 2>/dev/null   # the program with xvfb-run and Xvfb
    for pid in "${pids[@]}"; do kill "$pid" 2>/dev/null; done
    wait 2>/dev/null
}
trap cleanup EXIT
trap 'exit 130' INT TERM HUP

echo "Building..."
mkdir -p "$root/stubs/bin"
gcc -shared -fPIC -o "$root/stubs/bin/ptyshim.so" "$root/stubs/ptyshim.c" -ldl || exit 1
dotnet build "$root/src/App.vbproj" -nologo -v q || exit 1
dotnet build "$root/stubs/DeviceStandIn/DeviceStandIn.vbproj" -nologo -v q || exit 1
app="$root/src/bin/Debug/net48/App.exe"

# The serial line: the program opens $run/prog, the stand-in radio $run/dev.
socat pty,raw,echo=0,link="$run/prog" pty,raw,echo=0,link="$run/dev" &
pids+=($!)
for i in $(seq 50); do [ -e "$run/prog" ] && [ -e "$run/dev" ] && break; sleep 0.1; done

# Hook: the server stand-in the data gateway reports to (stubs/ServerStandIn), on $server_port.
start_server() {
    dotnet build "$root/stubs/ServerStandIn/ServerStandIn.vbproj" -nologo -v q || exit 1
    mono "$root/stubs/ServerStandIn/bin/Debug/net48/ServerStandIn.exe" "$server_port" >"$run/server.log" 2>&1 &
    pids+=($!)
    # TLS on 127.0.0.1:443 in front of it, for Test Remote Connection (https, no port).
    "$root/stubs/serve-tls.sh" "$server_port" >"$run/tls.log" 2>&1 &
    pids+=($!)
    for i in $(seq 50); do grep -q '^serve-tls: https' "$run/tls.log" && break; kill -0 $! 2>/dev/null || break; sleep 0.1; done
    grep -q '^serve-tls: https' "$run/tls.log" || { cat "$run/tls.log" >&2; exit 1; }
    echo "Server stand-in on http://127.0.0.1:$server_port/ and https://127.0.0.1/ (logs: $run/server.log, $run/tls.log)"
}
[ "$kind" = gateway ] && start_server

mono "$root/stubs/DeviceStandIn/bin/Debug/net48/DeviceStandIn.exe" "$run/dev" "$kind" "127.0.0.1:$server_port" \
    >"$run/device.log" 2>&1 &
pids+=($!)

# Mono keeps user settings in <data dir>/<company>/App.exe_Url_<sha1 of the exe's file URL>/user.config.
company=$(sed -n 's/.*AssemblyCompanyAttribute("\(.*\)").*/\1/p' "$root"/src/obj/Debug/net48/App.AssemblyInfo.vb 2>/dev/null)
hash=$(printf 'file://%s' "${app// /%20}" | sha1sum | cut -c1-40)
config="${XDG_DATA_HOME:-$HOME/.local/share}/${company:-App}/App.exe_Url_$hash/user.config"
mkdir -p "$(dirname "$config")"
if [ ! -f "$config" ]; then
    cat >"$config" <<'EOF'
<?xml version="1.0" encoding="utf-8"?>
<configuration>
  <configSections>
    <sectionGroup name="userSettings" type="System.Configuration.UserSettingsGroup, System, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089">
      <section name="My.MySettings" type="System.Configuration.ClientSettingsSection, System, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089" requirePermission="false" />
    </sectionGroup>
  </configSections>
  <userSettings><My.MySettings>
</My.MySettings></userSettings>
</configuration>
EOF
fi
grep -q 'name="LastSerialPortName"' "$config" ||
    sed -i 's|<My.MySettings>|<My.MySettings>\n  <setting name="LastSerialPortName" serializeAs="String">\n    <value></value>\n  </setting>|' "$config"
PORT="$run/prog" perl -0pi -e 's{(<setting name="LastSerialPortName"[^>]*>\s*<value>).*?(</value>)}{$1$ENV{PORT}$2}s' "$config"
if [ "$kind" = gateway ]; then
    grep -q 'name="GatewayKeySetUrl"' "$config" ||
        sed -i 's|<My.MySettings>|<My.MySettings>\n  <setting name="GatewayKeySetUrl" serializeAs="String">\n    <value></value>\n  </setting>|' "$config"
    URL="http://127.0.0.1:$server_port/api/gateway/key_set/" perl -0pi -e 's{(<setting name="GatewayKeySetUrl"[^>]*>\s*<value>).*?(</value>)}{$1$ENV{URL}$2}s' "$config"
fi

echo "Stand-in $kind on $run/dev (log: $run/device.log); the program opens $run/prog"
program=(env LD_PRELOAD="$root/stubs/bin/ptyshim.so" MONO_IOMAP=all mono "$app")
[ -z "${DISPLAY:-}" ] && program=(xvfb-run -a -s "-screen 0 1280x1024x24" "${program[@]}")
setsid "${program[@]}" &
app_pid=$!
wait "$app_pid"
