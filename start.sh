#!/usr/bin/env bash
# Builds the program and its stand-ins, starts the stand-in of the licence/update server, puts the
# stand-in start module, downloader and handbook beside main.exe and runs the program from its own
# folder (under Xvfb where there is no display). The server stops when the window closes.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build speedread.slnx -nologo -v q
out=002_main/src/bin/Debug/net48
for f in handbook.exe qidong.dll xiazaid.dll; do cp stubs/modules/bin/Debug/net48/handbook.exe "$out/$f"; done
mono stubs/server/bin/Debug/net48/server.exe "$(sed 's#.*:##' 002_main/src/figures/url.txt)" &
trap "kill $!" EXIT
export MONO_IOMAP=all PATH="$PWD/stubs/browser:$PATH"
cd "$out"
if [ -n "${DISPLAY:-}" ]; then mono main.exe; else xvfb-run -a mono main.exe; fi
