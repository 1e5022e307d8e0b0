#!/bin/bash
# Starts the program with what it needs from stubs/: the database stand-in and the printer.
set -e
cd "$(dirname "$0")"
dotnet build src/xscqxt.vbproj -nologo -v q
bash stubs/dbserver.sh start
bash stubs/printer.sh
cd src/bin
if [ -n "$DISPLAY" ]; then MONO_IOMAP=all exec mono xscqxt.exe
else MONO_IOMAP=all exec xvfb-run -a -s "-screen 0 1280x1024x24" mono xscqxt.exe; fi
