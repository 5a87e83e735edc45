#!/usr/bin/env bash
# Builds StockViewer and the stand-in server (stubs/FinanceServer), starts the stand-in on PORT
# (default 18111), then StockViewer with its chart, quote and news addresses sent through it as a
# proxy. The stand-in stops when StockViewer ends. Settings and lists land in the current folder.
set -e
here=$(cd "$(dirname "$0")" && pwd)
port=${PORT:-18111}
dotnet build "$here/src/StockViewer.vbproj" -v q -nologo
dotnet build "$here/stubs/FinanceServer/FinanceServer.vbproj" -v q -nologo
mono "$here/stubs/FinanceServer/bin/Debug/net48/FinanceServer.exe" "$port" &
server=$!
trap 'kill $server' EXIT
http_proxy=http://127.0.0.1:$port mono "$here/src/bin/Debug/net48/StockViewer.exe"
