#!/usr/bin/env bash
# Starts IPotoFix under Mono: from a working folder of its own (run/), with stubs/ first on PATH,
# through a copy of the mono binary named elbeZaIPotoFix (Mono lists its processes under the
# runtime's file name, so only then does the program's single-instance check see an earlier copy),
# and under xvfb-run where there is no display.
set -eu
here=$(cd "$(dirname "$0")" && pwd)
exe="$here/elbeZaIPotoFix/src/bin/Debug/net48/elbeZaIPotoFix.exe"
[ -f "$exe" ] || dotnet build "$here/IPotoFix.sln" -v q
mkdir -p "$here/run"
[ -x "$here/run/elbeZaIPotoFix" ] || cp "$(readlink -f "$(command -v mono)")" "$here/run/elbeZaIPotoFix"
cd "$here/run"
export PATH="$here/stubs:$PATH"
if [ -n "${DISPLAY:-}" ]; then exec ./elbeZaIPotoFix "$exe"; fi
exec xvfb-run -a ./elbeZaIPotoFix "$exe"
