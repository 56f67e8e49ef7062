#!/usr/bin/env bash
# Builds everything and runs the tests under Mono; needs a DISPLAY (Xvfb) for the forms.
set -eo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
dotnet build BlazeRegulatorNET.slnx -nologo -v q -clp:ErrorsOnly
out=tests/BlazeRegulatorNET.Tests/bin/Debug/net48
set +e
# Run from the test folder, where the runner sits beside the program.
(cd "$out" && mono --debug xunit.console.exe BlazeRegulatorNET.Tests.dll -parallel none -noshadow "$@") | tee /tmp/brtests.log
rc=${PIPESTATUS[0]}
set -e
awk '/Total: [0-9]+, Errors:/ {gsub(",",""); for (i = 1; i < NF; i++) { if ($i == "Total:") t += $(i+1); if ($i == "Errors:" || $i == "Failed:") f += $(i+1); if ($i == "Skipped:") s += $(i+1) } }
  END {print t-f-s " passed, " f+0 " failed, " s+0 " skipped"}' /tmp/brtests.log
exit $rc
