#!/usr/bin/env bash
# Builds the solution and runs every test project of the solution (under tests/) with xunit.runner.console under Mono.
# The stand-in SQL Server (stubs/sqlserver) is started on a free port with a fresh data folder for the run;
# tests find it through STANDIN_SQL_PORT. Ends with the line "N passed, N failed".
set -euo pipefail
cd "$(dirname "$0")/.."
root=$(pwd)
dotnet build Partes.slnx -nologo -v q -clp:ErrorsOnly
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
data=$(mktemp -d)
server_pid=
if [ -f stubs/sqlserver/bin/Debug/net10.0/SqlServerStandIn.dll ]; then
  port=$(python3 -c 'import socket; s=socket.socket(); s.bind(("127.0.0.1",0)); print(s.getsockname()[1])')
  dotnet stubs/sqlserver/bin/Debug/net10.0/SqlServerStandIn.dll "$data/db" "$port" > "$data/sqlserver.log" 2>&1 &
  server_pid=$!
  export STANDIN_SQL_PORT=$port
  for _ in $(seq 50); do (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null && break; sleep 0.2; done
fi
# The stand-in mail server (Debian python3-aiosmtpd): takes SMTP on 127.0.0.1 and keeps each message in a maildir.
smtp_port=$(python3 -c 'import socket; s=socket.socket(); s.bind(("127.0.0.1",0)); print(s.getsockname()[1])')
/usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:$smtp_port -c aiosmtpd.handlers.Mailbox "$data/correo" > "$data/correo.log" 2>&1 &
smtp_pid=$!
export STANDIN_SMTP_PORT=$smtp_port STANDIN_SMTP_DIR=$data/correo
for _ in $(seq 50); do (exec 3<>/dev/tcp/127.0.0.1/$smtp_port) 2>/dev/null && break; sleep 0.2; done
trap '[ -n "$server_pid" ] && kill $server_pid 2>/dev/null; kill $smtp_pid 2>/dev/null; rm -rf "$data"' EXIT
dlls=()
for p in $(grep -o 'tests/[^"]*\.Tests\.[vc][bs]proj' Partes.slnx); do
  n=$(basename "$p"); n=${n%.*}
  dlls+=("$root/$(dirname "$p")/bin/Debug/net48/$n.dll")
done
# One Xvfb for the run; each test assembly in its own Mono process (-verbose marks every test [FINISHED], failures
# [FAIL]). Mono can hang for good unloading a test AppDomain after its tests have finished (a timer thread aborted
# mid-sort): 30 s after "Finished:" the process is stopped and its results counted; 600 s without it is a failure.
Xvfb -displayfd 3 -screen 0 1280x1024x24 -nolisten tcp 3> "$data/display" 2>/dev/null &
xvfb_pid=$!
for _ in $(seq 50); do [ -s "$data/display" ] && break; sleep 0.2; done
trap '[ -n "$server_pid" ] && kill $server_pid 2>/dev/null; kill $smtp_pid $xvfb_pid 2>/dev/null; rm -rf "$data"' EXIT
export DISPLAY=:$(cat "$data/display") MONO_IOMAP=all LANG=es_MX.UTF-8
passed=0; failed=0
# An assembly whose run could not reach the display (seen when many X clients start at once) runs once more.
for dll in "${dlls[@]}"; do
  out="$data/$(basename "$dll").log"
  for try in 1 2; do
  mono "$runner" "$dll" -noshadow -parallel none -verbose > "$out" 2>&1 &
  pid=$!; t=0; fin=-1
  while kill -0 $pid 2>/dev/null; do
    sleep 1; t=$((t + 1))
    [ $fin -lt 0 ] && grep -q "^  Finished: " "$out" && fin=$t
    if { [ $fin -ge 0 ] && [ $((t - fin)) -ge 30 ]; } || [ $t -ge 600 ]; then kill -9 $pid 2>/dev/null || true; fi
  done
  wait $pid 2>/dev/null || true
  grep -q "Could not open display" "$out" || break
  done
  grep -v -e "\[STARTING\]" -e "\[FINISHED\]" -e "Could not set X locale modifiers" "$out" || true
  f=$(grep -c -e "\[FAIL\]$" -e "Cleanup Failure (" "$out" || true); p=$(( $(grep -c "\[FINISHED\]" "$out" || true) - f ))
  grep -q "^  Finished: " "$out" || { echo "$(basename "$dll"): did not finish in 600 s"; f=$((f + 1)); }
  passed=$((passed + p)); failed=$((failed + f))
done
echo "$passed passed, $failed failed"
[ $failed -eq 0 ] && [ $passed -gt 0 ]
