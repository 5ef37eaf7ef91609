#!/usr/bin/env bash
# Builds everything (build.proj: stand-ins, then the parts in two phases) and runs every test project
# under Mono and Xvfb. Installs Debian's mono-complete and xvfb where they are missing.
set -euo pipefail
cd "$(dirname "$0")"
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete xvfb xauth >/dev/null
fi
export MONO_IOMAP=all
dotnet msbuild build.proj -t:Restore -v:q -nologo
dotnet msbuild build.proj -v:m -nologo -m:1 "$@"
status=0
log=$(mktemp)
# A test project that hangs fails after 25 minutes instead of holding up the whole run.
for proj in tests/*/*.??proj; do
  timeout 1500 xvfb-run -a dotnet test "$proj" -v q --nologo 2>&1 | tee -a "$log" || status=1
done
# One closing line over all test projects.
awk -F'[:,]' '/(Passed|Failed)! +- Failed:/ { f += $2; p += $4 } END { printf "%d passed, %d failed\n", p, f }' "$log"
rm -f "$log"
exit $status
