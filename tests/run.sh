#!/usr/bin/env bash
# Builds everything, then runs the xunit tests under Mono and Xvfb.
# Last line: "N passed, N failed, N skipped"; the exit code is non-zero on a failure or a build error.
set -uo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
if ! dotnet build tests/SolraTorTimestamp.Tests.vbproj -c Release -nologo -v q > build.log 2>&1; then
  grep -E "error|Error" build.log | sort -u | head -100
  echo "0 passed, 1 failed, 0 skipped"
  exit 1
fi
out=tests/bin/Release/net48
xvfb-run -a -s "-screen 0 1280x1024x24" mono --debug "$out/xunit.console/xunit.console.exe" "$out/SolraTorTimestamp.Tests.dll" -noshadow -parallel none "$@" 2>&1 | tee test.log
rc=${PIPESTATUS[0]}
line=$(grep -E "Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+, Skipped: [0-9]+" test.log | tail -1)
if [ -z "$line" ]; then echo "0 passed, 1 failed, 0 skipped"; [ "$rc" -ne 0 ] || rc=1; exit "$rc"; fi
total=$(sed -E 's/.*Total: ([0-9]+).*/\1/' <<<"$line"); errors=$(sed -E 's/.*Errors: ([0-9]+).*/\1/' <<<"$line")
failed=$(sed -E 's/.*Failed: ([0-9]+).*/\1/' <<<"$line"); skipped=$(sed -E 's/.*Skipped: ([0-9]+).*/\1/' <<<"$line")
echo "$((total - failed - skipped)) passed, $((failed + errors)) failed, $skipped skipped"
exit "$rc"
