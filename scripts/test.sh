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
unfinished=""
log=$(mktemp)
for proj in tests/*/*.vbproj tests/*/*.csproj; do
  [ -f "$proj" ] || continue
  name=$(basename "$proj" | sed 's/\.[a-z]*proj$//')
  dll=$(ls "$(dirname "$proj")"/bin/Debug/net48/"$name".dll)
  # Mono 6.8 with libgdiplus 6.1 now and then aborts (a double free deleting a Font) while the
  # runner unloads the test domain, and its crash reporter may then hang: a run that printed no
  # summary within the time is run once more. The summary, not the exit code, tells the result.
  one=$(mktemp)
  for attempt in 1 2; do
    rc=0
    timeout -k 30 900 xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" "$dll" -parallel none -noshadow 2>&1 | tee "$one" || rc=${PIPESTATUS[0]}
    cat "$one" >> "$log"
    grep -qE "^ +$name +Total:" "$one" && break
    echo "$name: no summary (exit $rc)"
  done
  grep -qE "^ +$name +Total:" "$one" || unfinished="$unfinished $name"
  rm -f "$one"
done
# One closing line for all the test assemblies: "N passed, N failed" (and those that printed no
# summary: their process ended before it, e.g. no display).
status=0
grep -oE 'Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+, Skipped: [0-9]+' "$log" |
  awk -F'[:,] *' -v u="$unfinished" '{t+=$2; e+=$4; f+=$6; s+=$8} END {printf "%d passed, %d failed, %d skipped%s\n", t-e-f-s, e+f, s, u == "" ? "" : ", did not finish:" u; exit (e + f > 0 || u != "")}' || status=1
rm -f "$log"
exit $status
