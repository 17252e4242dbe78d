#!/bin/sh
# Lays out the phone's folders at this machine's root and installs SmartProfile and the
# stand-ins there (needs root).
set -e
cd "$(dirname "$0")"
[ -f src/bin/Debug/net48/libcoredll.so ] || ./build.sh
install="/Program Files/SmartProfile"
mkdir -p "$install" "/My Documents" "/Windows/Startup"
# -p keeps the build's write time: the program reads it as the install date of its trial.
cp -pu src/bin/Debug/net48/* stubs/ChangeProfile/bin/Debug/net48/ChangeProfile.exe "$install/"
cp -pu stubs/iexplore/bin/Debug/net48/iexplore.exe /Windows/
# The phone's file names ignore case; Mono finds a program to start only by its exact name.
[ -e /windows ] || ln -s /Windows /windows
