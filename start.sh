#!/usr/bin/env bash
# Builds the program and the controller stand-in, puts the stand-in on the port COM1 in the
# program's folder and starts the program there, on the display that DISPLAY names.
set -eu
cd "$(dirname "$0")"
dotnet build src/EldeRio.vbproj
gcc -shared -fPIC -o stubs/ptyserial.so stubs/ptyserial.c -ldl
stubs=$PWD/stubs
export FONTCONFIG_FILE=$PWD/fonts.conf
cd src/bin/Debug/net48
CONTROLLER_LOG=$PWD/controller.log socat pty,raw,echo=0,link=COM1 EXEC:"$stubs/controller.sh" &
trap 'kill $!' EXIT
MONO_IOMAP=all LD_PRELOAD="$stubs/ptyserial.so" mono EldeRio.exe
