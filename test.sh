#!/usr/bin/env bash
# Installs what is needed, builds everything and runs all tests under Xvfb and the zh_CN.GB2312
# locale, with the stand-in of the licence/update server running.
set -euo pipefail
cd "$(dirname "$0")"
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null || ! command -v openbox >/dev/null || ! dpkg -s locales >/dev/null 2>&1; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete xvfb xauth openbox locales >/dev/null
fi
dotnet build speedread.slnx -nologo -v q
# The program writes its files in GB2312 and reads them in the system code page: run it on GB2312.
locale -a | grep -qix zh_CN.gb2312 || localedef -i zh_CN -f GB2312 zh_CN.GB2312
export MONO_IOMAP=all LANG=zh_CN.GB2312
mono stubs/server/bin/Debug/net48/server.exe "$(sed 's#.*:##' main/src/figures/url.txt)" &
trap "kill $!" EXIT
for t in sydevel/tests/bin/Debug/net48/sydeveltests.exe main/tests/bin/Debug/net48/maintests.exe; do
  (cd "$(dirname "$t")" && xvfb-run -a bash -c "openbox >/dev/null 2>&1 & sleep 1; mono $(basename "$t")")
done
