#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under Mono in a virtual X display.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/TALNOZO.Tests/TALNOZO.Tests.vbproj -nologo -v q
runner="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
# Beeps go to ALSA's null device (asound.conf): without a sound device each one leaves a thread spinning.
ALSA_CONFIG_PATH="$PWD/asound.conf" xvfb-run -a mono "$runner" tests/TALNOZO.Tests/bin/Debug/net48/TALNOZO.Tests.dll -parallel none
