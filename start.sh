#!/usr/bin/env bash
# Starts the program as a user does: builds it if needed, sets the Polish windows-1250 locale,
# makes a working folder of its own (work/praca), puts Wz.mdb and Wz.xls where the program looks
# for them, and runs it with mono on the current display.
set -e
here=$(cd "$(dirname "$0")" && pwd)
exe="$here/src/bin/Debug/net48/Hotel.exe"
[ -f "$exe" ] || dotnet build "$here/src/App.vbproj" -nologo -v q
bash "$here/locale.sh"
export LANG=pl_PL.windows1250 LC_ALL=pl_PL.windows1250
mkdir -p "$here/work/praca"
# My.Computer.FileSystem.CurrentDirectory & "\Wz.mdb" names the file "praca\Wz.mdb" in work/.
for f in Wz.mdb Wz.xls; do [ -f "$here/work/praca\\$f" ] || cp "$here/src/$f" "$here/work/praca\\$f"; done
# With the device stand-ins started (stubs/devices.sh), mono needs their config to open the reader pty.
[ ! -f /tmp/hotel-devices/mono-config ] || export MONO_CONFIG=/tmp/hotel-devices/mono-config
cd "$here/work/praca"
exec mono "$exe" "$@"
