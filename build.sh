#!/bin/bash
# Builds every part of the suite into out/ and runs every test assembly (out/*.Tests.dll)
# with the xunit console runner under Mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build Suite.slnx -nologo
shopt -s nullglob
tests=(out/*.Tests.dll)
[ ${#tests[@]} -gt 0 ] || exit 0
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
cp "$packages"/xunit.runner.console/2.9.3/tools/net472/* out/
# A test left waiting on a message box ends the run instead of hanging it.
MONO_IOMAP=all xvfb-run -a timeout 3600 mono out/xunit.console.exe "${tests[@]}" -noappdomain -noshadow -parallel none
