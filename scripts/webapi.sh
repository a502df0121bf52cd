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
# Mono's TLS cannot use a key one of whose private numbers begins with a zero byte (about one
# key in forty; the handshake is dropped): such a key is made again. The offsets are the last,
# most significant, bytes of p, q, dp, dq, iq and d in the PVK file of a 1024-bit key.
https=${2:-8443}
certs=${XDG_CONFIG_HOME:-$HOME/.config}/.mono/httplistener
mkdir -p "$certs"
until [ -f "$certs/$https.cer" ] && [ "$(for o in 235 299 363 427 491 619; do od -An -tx1 -j$o -N1 "$certs/$https.pvk"; done | grep -c ' 00')" = 0 ]; do
  rm -f "$certs/$https.pvk"  # makecert takes an existing key file's key
  makecert -r -n CN=127.0.0.1 -sv "$certs/$https.pvk" "$certs/$https.cer" >/dev/null
done
cd out/web
# A server shows no windows: without DISPLAY a message of the libraries fails the request instead.
MONO_IOMAP=all LANG=pt_BR.UTF-8 exec env -u DISPLAY mono CM.WebApi.Host.exe "${1:-8080}" "$https"
