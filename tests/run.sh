#!/bin/bash
# Builds everything and runs the tests: the database stand-in and the printer are started from stubs/,
# then xunit's console runner runs tests/xscqxt.Tests under mono inside Xvfb.
set -e
cd "$(dirname "$0")/.."
dotnet build tests/xscqxt.Tests/xscqxt.Tests.vbproj -nologo -v q
bash stubs/dbserver.sh start
bash stubs/printer.sh
RUNNER=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
set +e
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" mono "$RUNNER" tests/xscqxt.Tests/bin/xscqxt.Tests.dll \
    -noappdomain -parallel none | tee /tmp/xscqxt-tests.log
rc=${PIPESTATUS[0]}
set -e
grep -o "Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*" /tmp/xscqxt-tests.log | tail -1 |
    awk -F'[:,] *' '{ print "tests: " ($2 - $4 - $6 - $8) " passed, " ($4 + $6) " failed, " $8 " skipped" }'
exit $rc
