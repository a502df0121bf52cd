#!/usr/bin/env bash
# Builds everything and runs every test project under Mono inside Xvfb, against the local
# PostgreSQL.
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
cd "$root"
bash scripts/db-up.sh
dotnet build CM.sln -nologo -v:q
# The programs were written for a Brazilian Windows: dates dd/mm/yyyy, decimal comma.
export MONO_IOMAP=all LANG=pt_BR.UTF-8
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48*/xunit.console.exe 2>/dev/null | head -1 || true)
status=0
for proj in tests/*/*.vbproj tests/*/*.csproj; do
  [ -f "$proj" ] || continue
  name=$(basename "$proj" | sed 's/\.[a-z]*proj$//')
  dll=$(ls "$(dirname "$proj")"/bin/Debug/net48/"$name".dll)
  xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" "$dll" -parallel none -noshadow || status=1
done
exit $status
