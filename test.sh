#!/bin/sh
# Builds everything and runs the tests under Mono; without a DISPLAY they run under xvfb-run.
set -e
cd "$(dirname "$0")"
./build.sh
./install.sh
runner="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
# The tests get a registry of their own: Mono keeps the user's under $HOME/.mono/registry.
export HOME="$(mktemp -d)" MONO_REGISTRY_PATH="$HOME/registry" MONO_IOMAP=all
[ -n "$DISPLAY" ] || wrap="xvfb-run -a"
timeout 900 $wrap mono "$runner" tests/bin/Debug/net48/SmartProfile.Tests.dll -parallel none -noshadow
