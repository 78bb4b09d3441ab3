#!/bin/sh
# Builds everything: the host stand-in library, the program, read.exe and the tests.
set -e
cd "$(dirname "$0")"
mkdir -p bin
gcc -shared -fPIC -O2 -Wall -o bin/winhost.so stubs/winhost.c -ldl
for project in src/avcpro32.vbproj read/read.vbproj tests/avcpro32.Tests.vbproj; do
    dotnet build -nologo -v q -clp:NoSummary "$project"
done
