#!/usr/bin/env bash
# Installs what is missing, builds everything, starts the stand-ins (stubs/start.sh), runs both
# test assemblies under Mono and stops the stand-ins. Ends with "N passed, N failed".
set -u
cd "$(dirname "$0")"
bash install.sh || exit 1
timeout 1200 dotnet build -nologo -v q || exit 1
bash stubs/start.sh || exit 1
trap 'bash stubs/start.sh stop' EXIT
export DISPLAY=${DISPLAY:-:99} MONO_IOMAP=all
passed=0 failed=0 rc=0
for t in ixnovia LORDARO; do
  # The test assembly is the runner's only argument: LORDARO takes it as its FILE argument.
  (cd "tests/$t.Tests/bin/Debug/net48" && timeout 1200 mono xunit.console.exe "$PWD/$t.Tests.exe") 2>&1 | tee "/tmp/$t.Tests.log"
  [ "${PIPESTATUS[0]}" -eq 0 ] || rc=1
  summary=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' "/tmp/$t.Tests.log" | tr -dc '0-9,' )
  IFS=, read -r total errors fails skipped <<< "$summary"
  if [ -z "${total:-}" ]; then failed=$((failed + 1)); rc=1; continue; fi
  passed=$((passed + total - errors - fails - skipped)); failed=$((failed + errors + fails))
done
echo "$passed passed, $failed failed"
exit $rc
