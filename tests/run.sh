#!/usr/bin/env bash
# Builds the program, the stand-ins and the tests, then runs the tests under Mono and Xvfb.
# Ends with the plain line "N passed, N failed"; exits non-zero when a test fails.
set -eu
cd "$(dirname "$0")/.."
dotnet build tests/rakuraku.Tests -c Release -nologo -v q
out=tests/rakuraku.Tests/bin/Release/net48
runner=$(ls -d ~/.nuget/packages/nunit.consolerunner/3.16.3/tools)/nunit3-console.exe
export MONO_IOMAP=all MONO_BROWSER_ENGINE=webkit
set +e
timeout 1500 xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" "$out/rakuraku.Tests.dll" --noresult --labels=Before "$@" | tee /tmp/rakuraku-tests.log
set -e
passed=$(grep -m1 -oP 'Passed: \K[0-9]+' /tmp/rakuraku-tests.log || echo 0)
failed=$(grep -m1 -oP 'Failed: \K[0-9]+' /tmp/rakuraku-tests.log || echo 1)
echo "$passed passed, $failed failed"
[ "$failed" = 0 ] && [ "$passed" -gt 0 ]
