#!/bin/bash
# Builds everything and runs every test under Mono. The forms need a display: run it where
# DISPLAY is set (for example under Xvfb, as .ci/run does).
set -eo pipefail
cd "$(dirname "$0")"
dotnet build SRNS.slnx -nologo -v quiet
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
runner=${packages}xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
# The program's tests write their Documents folder under a home of their own.
export HOME=$(mktemp -d) MONO_IOMAP=all
mono "$runner" 001_SciFiTextbox/tests/bin/Debug/net48/SciFiTextbox.Tests.dll \
  002_SRNS/tests/bin/Debug/net48/SRNS.Tests.dll -noshadow | tee "$HOME/xunit.log"
awk '/Total:/ { gsub(",", ""); t += $3; f += $5 + $7; s += $9 } END { print t - f - s " passed, " f " failed, " s " skipped" }' "$HOME/xunit.log"
