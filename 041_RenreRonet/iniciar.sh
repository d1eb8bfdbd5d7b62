#!/usr/bin/env bash
# Starts RenreRo.net on this machine: builds it, starts the stand-in SQL Server (stubs/sqlserver) on 127.0.0.1:1433
# with the company database of Empresas.ini (made from Esquema.sql the first time), then the program under Mono,
# on the user's display or, without one, on Xvfb.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build 041_RenreRonet/src/RenreRonet.vbproj -nologo -v q -clp:ErrorsOnly
dotnet build stubs/sqlserver/SqlServerStandIn.csproj -nologo -v q -clp:ErrorsOnly
dotnet build stubs/PacTimbrado/PacTimbrado.csproj -nologo -v q -clp:ErrorsOnly
dotnet build stubs/SyncNube/SyncNube.csproj -nologo -v q -clp:ErrorsOnly
dotnet build stubs/PedidosOff/PedidosOff.csproj -nologo -v q -clp:ErrorsOnly
app=041_RenreRonet/src/bin/Debug/net48
bash stubs/impresora/instalar.sh "$app/Conf.ini"
datos=$app/Datos
mkdir -p "$datos"
# each company database that Empresas.ini names (the company list's Nuevo adds them) is made from Esquema.sql once
cargas=(--load RenreRo "$app/Esquema.sql")
while IFS= read -r bd; do [ -n "$bd" ] && cargas+=(--load "$bd" "$app/Esquema.sql"); done \
  < <(tr -d '\r' < "$app/Empresas.ini" | sed -n 's/^[Bb][Dd][Ss]=\(.*\)$/\1/p')
dotnet stubs/sqlserver/bin/Debug/net10.0/SqlServerStandIn.dll "$datos" 1433 "${cargas[@]}" > "$datos/sqlserver.log" 2>&1 &
sql=$!
/usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:2525 -c aiosmtpd.handlers.Mailbox "$datos/Correo" > "$datos/correo.log" 2>&1 &
smtp=$!
mkdir -p "$datos/PAC"
dotnet stubs/PacTimbrado/bin/Debug/net10.0/PacTimbrado.dll 8733 "$datos/PAC" > "$datos/pac.log" 2>&1 &
pac=$!
dotnet stubs/SyncNube/bin/Debug/net10.0/SyncNube.dll "$datos/Nube" 8734 > "$datos/nube.log" 2>&1 &
nube=$!
dotnet stubs/PedidosOff/bin/Debug/net10.0/PedidosOff.dll "$datos/Pedidos" 8735 > "$datos/pedidos.log" 2>&1 &
pedidos=$!
trap 'kill $sql $smtp $pac $nube $pedidos 2>/dev/null' EXIT
for _ in $(seq 100); do (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null && break; sleep 0.2; done
cd "$app"
export MONO_IOMAP=all LANG=es_MX.UTF-8
export EASENDMAIL_SERVIDOR=127.0.0.1:2525  # the EASendMail stand-in mails through the mail stand-in above
if [ -n "${DISPLAY:-}" ]; then mono RenreRo.net.exe; else xvfb-run -a -s "-screen 0 1280x1024x24" mono RenreRo.net.exe; fi
