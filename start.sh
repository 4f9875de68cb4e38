#!/usr/bin/env bash
# Starts H2554MH 歩積み変更入力: builds it, starts PostgreSQL and creates the database when missing,
# then runs the program under Mono (on $DISPLAY, or on a virtual display when there is none).
set -e
cd "$(dirname "$0")"
dotnet build src/H2554MH.vbproj -v q -nologo
bash .ci/db.sh
cd src/bin/Debug/net48
export MONO_IOMAP=all
if [ -n "$DISPLAY" ]; then
    exec mono H2554MH.exe "$@"
else
    exec xvfb-run -a -s "-screen 0 1280x1024x24" mono H2554MH.exe "$@"
fi
