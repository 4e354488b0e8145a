#!/usr/bin/env bash
# Builds both programs and the stand-ins, then runs every test; the closing line is "N passed, N failed".
set -u
cd "$(dirname "$0")"
export MONO_IOMAP=all
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  export DISPLAY=:99
  sleep 1
fi
runner=$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
status=0
passed=0; failed=0
# The web stand-in, which the Race tests start
dotnet build stubs/webserver/WebStandIn.vbproj -nologo -v q || { echo "build failed: stubs/webserver"; exit 1; }
for proj in 001_Race/tests/Race.Tests.vbproj 002_TimingBoardHD/tests/TimingBoardHD.Tests.csproj; do
  dotnet build "$proj" -nologo -v q || { echo "build failed: $proj"; exit 1; }
  dll="$PWD/$(dirname "$proj")/bin/Debug/net48/$(basename "${proj%.*}").dll"
  # The runner works in the test assembly's folder, where the program keeps its databases: each run starts
  # without them, and with a new home (Mono's registry and user settings)
  rm -f "$(dirname "$dll")"/*.db "$(dirname "$dll")"/*.db-journal
  out=$(HOME="$(mktemp -d)" mono "$runner" "$dll" -noshadow 2>&1); rc=$?
  echo "$out"
  [ $rc -eq 0 ] || status=1
  line=$(echo "$out" | grep -E 'Total: [0-9]+' | tail -1)
  total=$(echo "$line" | sed -E 's/.*Total: ([0-9]+).*/\1/')
  bad=$(echo "$line" | sed -E 's/.*Errors: ([0-9]+), Failed: ([0-9]+).*/\1+\2/')
  bad=$((bad)); passed=$((passed + ${total:-0} - bad)); failed=$((failed + bad))
  [ -n "$line" ] || { failed=$((failed + 1)); status=1; }
done
echo "$passed passed, $failed failed"
exit $status
