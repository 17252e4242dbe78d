#!/bin/sh
# Starts SmartProfile as the phone does: lays out the phone's folders at this machine's root,
# installs the program and the stand-ins there, and runs it under Mono. Arguments (Minimize)
# go to the program.
set -e
cd "$(dirname "$0")"
[ -f src/bin/Debug/net48/libcoredll.so ] || ./build.sh
install="/Program Files/SmartProfile"
mkdir -p "$install" "/My Documents" "/Windows/Startup"
# -p keeps the build's write time: the program reads it as the install date of its trial.
cp -pu src/bin/Debug/net48/* stubs/ChangeProfile/bin/Debug/net48/ChangeProfile.exe "$install/"
cp -pu stubs/iexplore/bin/Debug/net48/iexplore.exe /Windows/
export MONO_IOMAP=all
export POCKETOUTLOOK_CALENDAR="${POCKETOUTLOOK_CALENDAR:-/My Documents/Calendar.xml}"
registry="$HOME/.mono/registry"
# The phone starts in its Normal profile.
grep -rqs ActiveProfile "$registry/CurrentUser" || mono "$install/ChangeProfile.exe" Normal
exec mono "$install/SmartProfile.exe" "$@"
