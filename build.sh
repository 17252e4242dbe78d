#!/bin/sh
# Builds SmartProfile, the stand-ins in stubs/ and the tests.
set -e
cd "$(dirname "$0")"
for project in tests/SmartProfile.Tests.vbproj stubs/ChangeProfile/ChangeProfile.vbproj stubs/iexplore/iexplore.vbproj; do
    dotnet build -nologo -v q "$project"
done
cp stubs/ChangeProfile/bin/Debug/net48/ChangeProfile.exe tests/bin/Debug/net48/
# Mono looks the library up by the exact name the code declares: coredll.dll and CoreDll.dll.
gcc -shared -fPIC -o src/bin/Debug/net48/libcoredll.so stubs/coredll/coredll.c
cp src/bin/Debug/net48/libcoredll.so src/bin/Debug/net48/libCoreDll.so
cp src/bin/Debug/net48/libcoredll.so src/bin/Debug/net48/libCoreDll.so tests/bin/Debug/net48/
