#!/bin/bash
# Builds the program, its stand-ins and the tests, and runs the tests under Mono (Xvfb when no
# DISPLAY is set). Ends with "N passed, N failed"; exits non-zero when a test fails.
cd "$(dirname "$0")/.."
dotnet build tests/MyStarter24.Tests/MyStarter24.Tests.vbproj -nologo -v q || exit 1
dotnet build stubs/AutoUpdate24/AutoUpdate24.vbproj -nologo -v q || exit 1
if [ -z "$DISPLAY" ]; then
  Xvfb :25 -screen 0 1024x768x24 >/dev/null 2>&1 & xvfb=$!
  export DISPLAY=:25
  sleep 1
fi
export MONO_IOMAP=all PATH="$PWD/stubs:$PATH"
export MYSTARTER24_BROWSER_LOG="${TMPDIR:-/tmp}/mystarter24-tests/browser.log"
# Update server stand-in with the updater stand-in, reached as the HTTP proxy; it logs each request.
export MYSTARTER24_UPDATE_ROOT="${TMPDIR:-/tmp}/mystarter24-tests/update"
mkdir -p "$MYSTARTER24_UPDATE_ROOT/_software"
cp stubs/AutoUpdate24/bin/Debug/net48/AutoUpdate24.exe "$MYSTARTER24_UPDATE_ROOT/_software/"
export MYSTARTER24_UPDATE_LOG="${TMPDIR:-/tmp}/mystarter24-tests/update.log"
python3 stubs/updateserver.py "$MYSTARTER24_UPDATE_ROOT" 8124 2>"$MYSTARTER24_UPDATE_LOG" & server=$!
export http_proxy="http://127.0.0.1:8124"
runner="$(find "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48" -name xunit.console.exe)"
# The runner runs from the test folder, so that the program finds its files beside the "exe".
cp "$(dirname "$runner")"/* tests/MyStarter24.Tests/bin/Debug/net48/
timeout 1200 mono tests/MyStarter24.Tests/bin/Debug/net48/xunit.console.exe tests/MyStarter24.Tests/bin/Debug/net48/MyStarter24.Tests.dll -noshadow -noappdomain -parallel none | tee /tmp/mystarter24-tests.log
status=${PIPESTATUS[0]}
kill $server $xvfb 2>/dev/null
total=$(grep -o 'Total: [0-9]*' /tmp/mystarter24-tests.log | grep -o '[0-9]*')
failed=$(grep -o 'Failed: [0-9]*' /tmp/mystarter24-tests.log | grep -o '[0-9]*')
errors=$(grep -o 'Errors: [0-9]*' /tmp/mystarter24-tests.log | grep -o '[0-9]*')
echo "$((total - failed)) passed, $((failed + errors)) failed"
exit $status
