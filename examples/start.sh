#!/usr/bin/env bash
# Starts the form as the ERP menu program opens it: the SQL Server stand-in (stubs/) with the
# sample data when it is not running yet, then the host example, under xvfb-run when there is
# no display.
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
port=${SQLSERVER_PORT:-14330}
if ! (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null; then
  bash "$root/stubs/sqlserver.sh" start "$root/examples/Host/sample-data.sql"
fi
dotnet build "$root/examples/Host" -nologo -v q
export MONO_IOMAP=all
run=(mono "$root/examples/Host/bin/Debug/net48/Host.exe")
if [ -z "${DISPLAY:-}" ]; then run=(xvfb-run -a "${run[@]}"); fi
exec "${run[@]}"
