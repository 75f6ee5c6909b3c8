#!/usr/bin/env bash
# One command: installs, builds and runs the tests (xunit.console under Mono, on a virtual display).
set -euo pipefail
cd "$(dirname "$0")"
bash install.sh
bash build.sh
export MONO_IOMAP=all
rc=0
# The tests write settings and logs under HOME (the Mono registry); they get a HOME of their own.
HOME=$(mktemp -d) timeout 2700 xvfb-run -a -s "-screen 0 1280x1024x24" mono testbin/xunit.console.exe testbin/Tests.dll -noshadow -parallel none "$@" | tee testbin/results.txt || rc=$?
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' testbin/results.txt | tail -n 1 |
  while read -r total errors failed skipped; do echo "tests: $((total - errors - failed - skipped)) passed, $((errors + failed)) failed, $skipped skipped"; done
exit $rc
