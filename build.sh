#!/usr/bin/env bash
# Builds everything (build.proj: stand-ins, then the parts in two phases) and runs every test project
# under Mono and Xvfb. Installs Debian's mono-complete and xvfb where they are missing, and a PDF printer (CUPS).
set -euo pipefail
cd "$(dirname "$0")"
packages=""
command -v mono >/dev/null && command -v xvfb-run >/dev/null || packages="mono-complete xvfb xauth"
# A printer, as print previews need one (Mono's page settings answer only for an installed printer): CUPS's PDF printer.
[ -x /usr/sbin/cupsd ] && [ -e /usr/lib/cups/backend/cups-pdf ] || packages="$packages cups printer-driver-cups-pdf"
if [ -n "$packages" ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $packages >/dev/null
fi
cups_up() { [ "$(lpstat -r 2>/dev/null)" = "scheduler is running" ]; }
cups_up || { /usr/sbin/cupsd || true; for i in 1 2 3 4 5; do cups_up && break; sleep 1; done; }
lpstat -v PDF >/dev/null 2>&1 || { /usr/sbin/lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null; /usr/sbin/lpadmin -d PDF; } || true
export MONO_IOMAP=all
dotnet msbuild build.proj -t:Restore -v:q -nologo
dotnet msbuild build.proj -v:m -nologo -m:1 "$@"
status=0
log=$(mktemp)
# One X server for all test projects (one started for each could take the display number of the last one while
# that was still closing, and the tests found no display). A test project that hangs fails after 25 minutes instead
# of holding up the whole run. Mono's test host now and then ends in a native crash ("double free or corruption",
# seen in Plugins' DYMO label tests) and may hang in its crash handler: a test host with no test ending for 5 minutes
# is stopped and the test it was running named; a project whose run was aborted so runs once more, and that run counts.
xvfb-run -a bash -c 'set -o pipefail; status=0
  for proj in tests/*/*.??proj; do
    for try in 1 2; do
      out=$(mktemp)
      timeout 1500 dotnet test "$proj" -v q --nologo --blame-hang-timeout 5m --blame-hang-dump-type none 2>&1 | tee "$out"
      rc=$?
      if [ $try = 1 ] && grep -q "Test Run Aborted" "$out"; then echo "$proj: the test run was aborted; it runs once more."; rm -f "$out"; continue; fi
      cat "$out" >> "$0"; rm -f "$out"
      [ $rc = 0 ] || status=1
      break
    done
  done
  exit $status' "$log" || status=1
# One closing line over all test projects.
awk -F'[:,]' '/(Passed|Failed)! +- Failed:/ { f += $2; p += $4 } END { printf "%d passed, %d failed\n", p, f }' "$log"
rm -f "$log"
exit $status
