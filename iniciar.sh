#!/usr/bin/env bash
# Starts the program with its stand-ins: builds it, starts the SQL Server stand-in (loading the
# database scripts into a new data folder) and the S3 stand-in unless they already listen on the
# ports config.ini names, and the sales program stand-in, then runs Inventario.exe under Mono.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build Enterprise.sln -nologo -v q
locale -a 2>/dev/null | grep -qi '^es_CL.utf8$' || localedef -i es_CL -f UTF-8 es_CL.UTF-8 || true
ini=Inventario/config.ini
escucha() { (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }
esperar() { for i in $(seq 1 120); do escucha "$1" && return 0; sleep 1; done; return 1; }

sql_port=$(grep -i '^server=' "$ini" | sed 's/.*,//' | tr -d '\r')
if ! escucha "$sql_port"; then
  mkdir -p data/sql
  scripts=(); [ -z "$(ls -A data/sql)" ] && scripts=(Inventario/sql/*.sql)
  dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll --port "$sql_port" --data data/sql "${scripts[@]}" > data/sqlserver.log 2>&1 &
  esperar "$sql_port"
fi
s3_port=$(grep -i '^ServiceURL=' "$ini" | sed 's/.*://' | tr -d '\r/')
if ! escucha "$s3_port"; then
  mkdir -p data/s3
  dotnet stubs/S3/bin/Debug/net10.0/S3.dll --port "$s3_port" data/s3 > data/s3.log 2>&1 &
  esperar "$s3_port"
fi
# The sales program stand-in answers on the named pipe of the company's RUT (documents of groups 10/50).
valor() { grep -i "^$1=" "$ini" | head -1 | sed 's/^[^=]*=//' | tr -d '\r'; }
rut=$(valor rutempresa)
if ! ss -xl | grep -F "CoreFxPipe_Ventas y Distribucion - $rut" > /dev/null; then
  mkdir -p data
  mono stubs/Ventas/bin/Debug/net48/Ventas.exe "$rut" "Data Source=$(valor server);Initial Catalog=$(valor ventas);User ID=$(valor user);Password=$(valor password)" > data/ventas.log 2>&1 &
fi
LANG=es_CL.UTF-8 MONO_IOMAP=all mono bin/Inventario.exe
