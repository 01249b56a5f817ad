#!/bin/bash
# Runs the built tests (tests/bin/Debug/Tests.dll) with xunit.runner.console under Mono, on an X display
# (xvfb-run where none is set), for a new user. Mono may crash or hang in a finalizer after the summary, so the summary decides.
set -o pipefail
if [ -z "$DISPLAY" ]; then exec xvfb-run -a -s "-screen 0 1280x1024x24" "$0" "$@"; fi
cd "$(dirname "$0")/bin/Debug" || exit 1
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
log=$(mktemp)
# a new home: the tests start from an empty user registry (~/.mono/registry), as a new user does
export HOME=$(mktemp -d)
MONO_IOMAP=all mono "$runner" Tests.dll -noshadow -noappdomain -parallel none "$@" > "$log" 2>&1 &
runner_pid=$!
# Mono may also hang on its way out after the summary: the run ends a few seconds after the summary line
# (or after 20 minutes).
for second in $(seq 1200); do
  kill -0 $runner_pid 2> /dev/null || break
  if grep -qE "^ +Tests +Total:" "$log"; then sleep 5; break; fi
  sleep 1
done
kill -9 $runner_pid 2> /dev/null
wait $runner_pid 2> /dev/null
grep -v "^  at \|^\[ERROR\]\|^Unhandled\|^System\.\|^   at " "$log" | sed '/=== TEST EXECUTION SUMMARY ===/q'
summary=$(grep -E "^ +Tests +Total:" "$log" | tail -1)
rm -f "$log"
total=$(sed -E 's/.*Total: ([0-9]+).*/\1/' <<< "$summary")
failed=$(sed -E 's/.*Failed: ([0-9]+).*/\1/' <<< "$summary")
errors=$(sed -E 's/.*Errors: ([0-9]+).*/\1/' <<< "$summary")
[ -n "$summary" ] || { echo "no test summary"; exit 1; }
echo "$summary"
echo "Tests: $((total - failed - errors)) passed, $((failed + errors)) failed"
[ "$failed" = 0 ] && [ "$errors" = 0 ] && [ "$total" -gt 0 ]
