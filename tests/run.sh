#!/usr/bin/env bash
# The test command: builds EvraFen, its stand-ins and the tests, then runs the tests inside the
# stand-in host (stubs/evrafen-host.sh) under Mono, on a fresh home folder (a new machine).
set -euo pipefail
ROOT=$(cd "$(dirname "$0")/.." && pwd)
dotnet build "$ROOT/stubs/AceClient/AceClient.vbproj" -nologo -v q
dotnet build "$ROOT/tests/EvraFen.Tests/EvraFen.Tests.vbproj" -nologo -v q
RUNNER=$(ls -d ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48)/xunit.console.exe
OUT=$(mktemp)
export HOME=$(mktemp -d)
cd "$ROOT/tests/EvraFen.Tests/bin/Debug/net48"
set +e
bash "$ROOT/stubs/evrafen-host.sh" mono "$RUNNER" EvraFen.Tests.dll -noshadow -parallel none -appdomains denied "$@" 2>&1 | tee "$OUT"
RC=${PIPESTATUS[0]}
set -e
# The runner's summary, as one plain line. Mono may crash in a Windows Forms finalizer while it
# shuts down after the summary, so the verdict is the summary's, not mono's exit status.
SUMMARY=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' "$OUT" | tail -1)
[ -n "$SUMMARY" ] || { echo "0 passed, 1 failed (the runner ended with no summary, exit $RC)"; exit 1; }
echo "$SUMMARY" | awk -F'[:,] *' '{ printf "%d passed, %d failed, %d skipped\n", $2-$6-$8, $4+$6, $8; exit ($4+$6 > 0) }'
