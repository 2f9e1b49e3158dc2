#!/usr/bin/env bash
# Builds the program, the sensor stand-in and the pty shim, then runs every test under Xvfb.
set -uo pipefail
cd "$(dirname "$0")/.."
mkdir -p tests/bin
gcc -shared -fPIC -O2 -o tests/bin/ptyshim.so stubs/ptyshim.c -ldl || exit 1
# -noreset: Mono opens the display twice, and Xvfb refuses the second while it resets after the first.
MONO_IOMAP=all LD_PRELOAD="$PWD/tests/bin/ptyshim.so" xvfb-run -a -s "-screen 0 1400x1000x24 -noreset" \
  dotnet test tests/WindowsApplication4.Tests < /dev/null 2>&1 | tee tests/bin/test.log
rc=${PIPESTATUS[0]}
grep -oE 'Failed: +[0-9]+, Passed: +[0-9]+' tests/bin/test.log | tail -1 |
  awk -F'[:, ]+' '{print "tests: " $4 " passed, " $2 " failed"}'
exit $rc
