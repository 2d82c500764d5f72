#!/usr/bin/env bash
# Builds the program, its tests and the controller stand-in, then runs every test under Xvfb
# against the stand-in on a pseudo-terminal of its own.
set -eu
cd "$(dirname "$0")"
dotnet build tests/EldeRio.Tests/EldeRio.Tests.vbproj
gcc -shared -fPIC -o stubs/ptyserial.so stubs/ptyserial.c -ldl
work=$(mktemp -d)
export CONTROLLER_PORT=$work/COM1 CONTROLLER_LOG=$work/controller.log
socat pty,raw,echo=0,link="$CONTROLLER_PORT" EXEC:stubs/controller.sh &
trap 'kill $!; rm -rf "$work"' EXIT
runner=${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
MONO_IOMAP=all timeout 300 xvfb-run -a env LD_PRELOAD="$PWD/stubs/ptyserial.so" \
  mono "$runner" tests/EldeRio.Tests/bin/Debug/net48/EldeRio.Tests.dll -parallel none
