#!/usr/bin/env bash
# Installs what is needed, builds everything and runs all tests under Xvfb, with the stand-in of
# the licence/update server running.
set -euo pipefail
cd "$(dirname "$0")"
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null || ! command -v openbox >/dev/null; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete xvfb xauth openbox >/dev/null
fi
dotnet build speedread.slnx -nologo -v q
mono stubs/server/bin/Debug/net48/server.exe "$(sed 's#.*:##' 002_main/src/figures/url.txt)" &
trap "kill $!" EXIT
export MONO_IOMAP=all
for t in 001_sydevel/tests/bin/Debug/net48/sydeveltests.exe 002_main/tests/bin/Debug/net48/maintests.exe; do
  (cd "$(dirname "$t")" && xvfb-run -a bash -c "openbox >/dev/null 2>&1 & sleep 1; mono $(basename "$t")")
done
