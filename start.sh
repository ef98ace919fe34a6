#!/bin/sh
# Builds PalLectorBarrayQR and starts it on the current $DISPLAY, with the stand-ins of stubs/ in reach.
set -e
cd "$(dirname "$0")"
mkdir -p stubs/bin
gcc -shared -fPIC -o stubs/bin/libuser32.so stubs/user32.c
dotnet build src -nologo -v q
export LD_LIBRARY_PATH="$PWD/stubs/bin${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}" PATH="$PWD/stubs:$PATH" FONTCONFIG_FILE="$PWD/stubs/fonts.conf"
exec mono src/bin/Debug/net48/PalLectorBarrayQR.exe "$@"
