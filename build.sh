#!/bin/sh
# Builds SmartProfile, the stand-ins in stubs/ and the tests.
set -e
cd "$(dirname "$0")"
for project in tests/SmartProfile.Tests.vbproj stubs/ChangeProfile/ChangeProfile.vbproj stubs/iexplore/iexplore.vbproj; do
    dotnet build -nologo -v q "$project"
done
cp stubs/ChangeProfile/bin/Debug/net48/ChangeProfile.exe tests/bin/Debug/net48/
for dir in src/bin/Debug/net48 tests/bin/Debug/net48; do
    gcc -shared -fPIC -o "$dir/libcoredll.so" stubs/coredll/coredll.c
    cp "$dir/libcoredll.so" "$dir/libCoreDll.so"
done
