#!/usr/bin/env bash
# Starts one program (GARTATOR, CMINFORM or CMMOVTO) under Mono with the database up.
# Usage: bash scripts/start.sh GARTATOR    (inside a desktop, or wrapped: xvfb-run -a bash scripts/start.sh GARTATOR)
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
cd "$root"
bash scripts/db-up.sh
dotnet build CM.sln -nologo -v:q
cd out
MONO_IOMAP=all exec mono "${1:-GARTATOR}.exe"
