#!/bin/sh
# Builds ValleRia and starts it as its users run it: under Mono, with MONO_IOMAP=all for the
# program's "\" paths, its settings (database1.sql) beside it, on Xvfb where there is no display.
set -e
cd "$(dirname "$0")"
dotnet build ValleRia.slnx -v q --nologo -clp:ErrorsOnly
export MONO_IOMAP=all
if [ -z "$DISPLAY" ]; then
    exec xvfb-run -a -s "-screen 0 1280x1024x24" mono 002_ValleRia/src/bin/Debug/net48/ValleRia.exe
fi
exec mono 002_ValleRia/src/bin/Debug/net48/ValleRia.exe
