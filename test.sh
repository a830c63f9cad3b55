#!/usr/bin/env bash
# Builds every project of the solution, then runs every test project under Mono and Xvfb.
set -u
cd "$(dirname "$0")"
dotnet build InventorTools.sln -nologo -v quiet || exit 1
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: *//')
runner="$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
out=$(mktemp)
xvfb-run -a mono "$runner" */tests/bin/Debug/net48/*.Tests.dll -noappdomain | tee "$out"
rc=${PIPESTATUS[0]}
awk '/ Total: / { for (i = 1; i <= NF; i++) { v = $(i + 1); sub(",", "", v); if ($i == "Total:") t += v; if ($i == "Errors:" || $i == "Failed:") f += v; if ($i == "Skipped:") s += v } }
     END { printf "%d passed, %d failed, %d skipped\n", t - f - s, f, s }' "$out"
rm -f "$out"
exit "$rc"
