#!/bin/sh
# Starts SmartProfile as the phone does, installed at this machine's root, under Mono.
# Arguments (Minimize) go to the program.
set -e
cd "$(dirname "$0")"
./install.sh
install="/Program Files/SmartProfile"
export MONO_IOMAP=all
export POCKETOUTLOOK_CALENDAR="${POCKETOUTLOOK_CALENDAR:-/My Documents/Calendar.xml}"
# The phone starts in its Normal profile.
grep -rqs ActiveProfile "$HOME/.mono/registry/CurrentUser" || mono "$install/ChangeProfile.exe" Normal
exec mono "$install/SmartProfile.exe" "$@"
