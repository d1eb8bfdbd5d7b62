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
set +e
MONO_IOMAP=all LANG=es_MX.UTF-8 xvfb-run -a -s "-screen 0 1280x1024x24" \
  timeout 900 mono "$runner" "${dlls[@]}" -noshadow -parallel none -xml "$data/results.xml" 2>&1 | grep -v "Could not set X locale modifiers"
set -e
python3 - "$data/results.xml" <<'PY'
import sys, xml.etree.ElementTree as ET
try:
    r = ET.parse(sys.argv[1]).getroot()
    asm = r.findall('assembly')
    p = sum(int(a.get('passed', 0)) for a in asm); f = sum(int(a.get('failed', 0)) + int(a.get('errors', 0) or 0) for a in asm)
except Exception:
    p, f = 0, 1
print(f"{p} passed, {f} failed")
sys.exit(1 if f or not p else 0)
PY
