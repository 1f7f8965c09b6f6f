#!/usr/bin/env bash
# Builds the program and its stand-ins, starts the stand-in of the licence/update server, puts the
# stand-in start module, downloader and handbook beside main.exe and runs the program from its own
# folder (under Xvfb where there is no display). The server stops when the window closes.
set -euo pipefail
cd "$(dirname "$0")"
if ! dpkg -s locales >/dev/null 2>&1; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq locales >/dev/null
fi
dotnet build speedread.slnx -nologo -v q
# The program writes its files in GB2312 and reads them in the system code page: run it on GB2312.
locale -a | grep -qix zh_CN.gb2312 || localedef -i zh_CN -f GB2312 zh_CN.GB2312
export MONO_IOMAP=all LANG=zh_CN.GB2312 PATH="$PWD/stubs/browser:$PATH"
out=main/src/bin/Debug/net48
for f in handbook.exe qidong.dll xiazaid.dll; do cp stubs/modules/bin/Debug/net48/handbook.exe "$out/$f"; done
mono stubs/server/bin/Debug/net48/server.exe "$(sed 's#.*:##' main/src/figures/url.txt)" &
trap "kill $!" EXIT
cd "$out"
if [ -n "${DISPLAY:-}" ]; then mono main.exe; else xvfb-run -a mono main.exe; fi
