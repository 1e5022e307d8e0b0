#!/bin/bash
# Builds everything and runs the tests: the database stand-in and the printer are started from stubs/,
# then xunit's console runner runs tests/xscqxt.Tests under mono inside Xvfb.
set -e
cd "$(dirname "$0")/.."
dotnet build tests/xscqxt.Tests/xscqxt.Tests.vbproj -nologo -v q
bash stubs/dbserver.sh start
bash stubs/printer.sh
# The runner is copied beside the program, so that Application.StartupPath is the program's folder.
cp ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/* tests/xscqxt.Tests/bin/
# As the program's own App.config does, a WinForms or OleDb finalizer's exception does not end the run.
sed -i 's|<runtime>|<runtime><legacyUnhandledExceptionPolicy enabled="1"/>|' tests/xscqxt.Tests/bin/xunit.console.exe.config
set +e
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" mono tests/xscqxt.Tests/bin/xunit.console.exe tests/xscqxt.Tests/bin/xscqxt.Tests.dll \
    -noappdomain -parallel none | tee /tmp/xscqxt-tests.log
set -e
# The result is read from the runner's summary: Mono may crash in a WinForms finalizer after it.
grep -o "Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*" /tmp/xscqxt-tests.log | tail -1 |
    awk -F'[:,] *' '{ print "tests: " ($2 - $4 - $6 - $8) " passed, " ($4 + $6) " failed, " $8 " skipped"; ok = $2 > 0 && $4 + $6 == 0 }
        END { exit !ok }'
