#!/usr/bin/env bash
# Builds every part, serves the web applications and the examples, and runs all tests.
set -u
cd "$(dirname "$0")"
export APP002_URL=http://127.0.0.1:8090/ APP004_URL=http://127.0.0.1:8091/ EXAMPLES_URL=http://127.0.0.1:8092/
log=$(mktemp)
pids=
trap 'kill $pids 2>/dev/null; wait; rm -f "$log"' EXIT

serve() { # FOLDER PORT PAGE: serves FOLDER and waits until PAGE answers
  ./serve.sh "$1" "$2" &
  pids="$pids $!"
  for _ in $(seq 120); do
    curl -sf -o /dev/null "http://127.0.0.1:$2/$3" && return 0
    kill -0 $! 2>/dev/null || break
    sleep 1
  done
  echo "$1 did not answer on port $2" >&2
  exit 1
}
serve 002_TableWebControlClientVB/src 8090 WebForm1.aspx
serve 004_SimplestWebControlClientVB/src 8091 WebForm1.aspx
serve examples 8092 ScriptingControlCtrlVB.aspx

status=0
for t in tests/VisualBasicTests tests/CSharpTests; do
  dotnet test "$t" -nologo 2>&1 | tee -a "$log"
  [ "${PIPESTATUS[0]}" -eq 0 ] || status=1
done
awk -F'[:,]' '/Failed: .*Passed: / { f += $2; p += $4 } END { printf "%d passed, %d failed\n", p, f }' "$log"
exit $status
