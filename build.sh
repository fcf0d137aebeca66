#!/usr/bin/env bash
# Builds the program, the stand-in unit, the pseudo-terminal shim and the tests.
set -e
top=$(cd "$(dirname "$0")" && pwd)
dotnet build -c Release "$top/src/monitEM.vbproj"
dotnet build -c Release "$top/stubs/unit/MonitEMUnit.vbproj"
gcc -shared -fPIC -O2 -o "$top/stubs/ptyshim/ptyshim.so" "$top/stubs/ptyshim/ptyshim.c" -ldl
