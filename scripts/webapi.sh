#!/usr/bin/env bash
# Starts the web API in its host, the OWIN self-host out/web/CM.WebApi.Host.exe bound to
# 127.0.0.1 (XSP4 from Debian does not start under Mono 6.8), with the database up.
# Usage: bash scripts/webapi.sh [port] [https port]    (default 8080 and 8443; then POST
# https://127.0.0.1:8443/api/token, GET /api/...)
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
cd "$root"
bash scripts/db-up.sh
dotnet build CM.sln -nologo -v:q
# The https port's certificate, made on the first start (Mono's HttpListener reads it there).
https=${2:-8443}
certs=${XDG_CONFIG_HOME:-$HOME/.config}/.mono/httplistener
[ -f "$certs/$https.cer" ] || { mkdir -p "$certs"; makecert -r -n CN=127.0.0.1 -sv "$certs/$https.pvk" "$certs/$https.cer" >/dev/null; }
cd out/web
# A server shows no windows: without DISPLAY a message of the libraries fails the request instead.
MONO_IOMAP=all LANG=pt_BR.UTF-8 exec env -u DISPLAY mono CM.WebApi.Host.exe "${1:-8080}" "$https"
