#!/usr/bin/env bash
# Builds TelnoRia and the SQL Server stand-in, starts the stand-in with the sample data (port
# SQL_PORT, 1433 by default, data in .data/, login sa with password telnoria as in src/App.config)
# unless something already listens there, then starts the program under the current DISPLAY.
set -euo pipefail
cd "$(dirname "$0")"
port=${SQL_PORT:-1433}
dotnet build TelnoRia.slnx -nologo -v q
if ! (echo >/dev/tcp/127.0.0.1/"$port") 2>/dev/null; then
  mkdir -p .data
  dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll --port "$port" --data .data --schema src/Database --sample stubs/SqlServer/sample >.data/server.log 2>&1 &
  for _ in $(seq 50); do (echo >/dev/tcp/127.0.0.1/"$port") 2>/dev/null && break; sleep 0.2; done
fi
export MONO_IOMAP=all
exec mono src/bin/Debug/net48/TelnoRia.exe
