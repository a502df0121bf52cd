#!/usr/bin/env bash
# Starts one program (GARTATOR, CMINFORM or CMMOVTO) under Mono with the database up.
# Usage: bash scripts/start.sh GARTATOR    (inside a desktop, or wrapped: xvfb-run -a bash scripts/start.sh GARTATOR)
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
cd "$root"
bash scripts/db-up.sh
dotnet build CM.sln -nologo -v:q
cd out
# The programs were written for a Brazilian Windows: dates dd/mm/yyyy, decimal comma.
MONO_IOMAP=all LANG=pt_BR.UTF-8 exec mono "${1:-GARTATOR}.exe"
