#!/usr/bin/env bash
# Builds the program and its tests, then runs every test with NUnit's console runner under Mono.
# Needs a display (DISPLAY, e.g. Xvfb) and, for the print tests, CUPS with the PDF printer (tests/printer.sh).
set -euo pipefail
cd "$(dirname "$0")"
dotnet build Artemis.Tests.vbproj -nologo -v q
cd bin/Debug
run() {
  rc=0
  FONTCONFIG_FILE="$PWD/fonts.conf" MONO_IOMAP=all LANG=ja_JP.UTF-8 timeout 1800 mono nunit3-console.exe Artemis.Tests.dll --inprocess --domain=None --noresult "$@" | tee console.log || rc=$?
}
run "$@"
# A run cut short (the program's End inside a test, or a crash of Mono's native drawing library) prints no
# summary: it is run once more, and a second such run fails.
if ! grep -q "Test Count:" console.log; then
  echo "test run ended early; running it again"
  run "$@"
  grep -q "Test Count:" console.log || { echo "test run ended early"; exit 1; }
fi
# the plain closing line: N passed, N failed
sed -n 's/^ *Test Count: [0-9]*, Passed: \([0-9]*\), Failed: \([0-9]*\).*/\1 passed, \2 failed/p' console.log | tail -1
exit $rc
