#!/bin/sh
# Builds everything (library, program, stand-ins in stubs/) and runs the tests.
set -e
cd "$(dirname "$0")"
gcc -shared -fPIC -o stubs/dongle/libdpwin32.so stubs/dongle/dpwin32.c
gcc -shared -fPIC -o stubs/serial/libptyioctl.so stubs/serial/ptyioctl.c -ldl
dotnet build CameraRecorder.sln
export MONO_IOMAP=all
export LD_LIBRARY_PATH="$PWD/stubs/dongle${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}"
export LD_PRELOAD="$PWD/stubs/serial/libptyioctl.so"
xvfb-run -a dotnet test CameraRecorder.sln --no-build
