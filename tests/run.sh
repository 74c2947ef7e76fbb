#!/usr/bin/env bash
# The README's test command: builds everything, prepares the stand-in machine that the in-process
# tests use (tests/state/xunit), starts Xvfb when there is no DISPLAY and runs the xunit tests
# under Mono. Arguments go to the xunit console runner (e.g. -method "*Row1*").
set -eu
. "$(dirname "$0")/../stubs/standin.sh"
standin_build
runner=$(find "$(dotnet nuget locals global-packages -l | sed 's/^[^/]*//')/xunit.runner.console/2.9.3" -name xunit.console.exe -path "*net48*" | head -1)
rm -rf "$standin_root/tests/state"
standin_prepare "$standin_root/tests/state/xunit"
standin_display
cd "$standin_root/tests/state/xunit"
mono "$runner" "$standin_root/tests/bin/Release/net48/DordeTro.Tests.exe" -noshadow "$@"
