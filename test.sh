#!/usr/bin/env bash
# Builds every part and runs every test project under Mono, against the SQL Server stand-in.
set -uo pipefail
cd "$(dirname "$0")"
. ./env.sh
dotnet build All.sln -nologo -v q -clp:ErrorsOnly || exit 1
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
# The program's forms need a display: Xvfb stands in where there is none.
xvfb=""
if [ -z "${DISPLAY:-}" ] && command -v xvfb-run >/dev/null; then xvfb="xvfb-run -a"; fi
timeout 900 $xvfb mono "$runner" */tests/bin/Debug/net48/*.Tests.dll -parallel none -noshadow | tee out/tests.log
status=${PIPESTATUS[0]}
awk '/ Total: +[0-9]+, Errors/ { gsub(/,/, ""); for (i = 1; i < NF; i++) if ($i == "Total:") { t += $(i+1); e += $(i+3); f += $(i+5); s += $(i+7) } }
     END { printf "%d passed, %d failed, %d skipped\n", t - e - f - s, e + f, s }' out/tests.log
exit $status
