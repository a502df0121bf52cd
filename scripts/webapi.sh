#!/usr/bin/env bash
# Starts the web API in its host, the OWIN self-host out/web/CM.WebApi.Host.exe bound to
# 127.0.0.1 (XSP4 from Debian does not start under Mono 6.8), with the database up.
# Usage: bash scripts/webapi.sh [port]    (default 8080; then POST /api/token, GET /api/...)
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
cd "$root"
bash scripts/db-up.sh
dotnet build CM.sln -nologo -v:q
cd out/web
# A server shows no windows: without DISPLAY a message of the libraries fails the request instead.
MONO_IOMAP=all LANG=pt_BR.UTF-8 exec env -u DISPLAY mono CM.WebApi.Host.exe "${1:-8080}"
