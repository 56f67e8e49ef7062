#!/usr/bin/env bash
# Starts the FDS stand-in and the program wired to it through stubs/BRConfig.ini (copied beside the exe
# once). The stand-in keeps this terminal: type player actions here (join NAME TEAM, say NAME text, ...).
set -e
cd "$(dirname "$0")/.."
dotnet build BlazeRegulatorNET.slnx -nologo -v q -clp:ErrorsOnly
export MONO_IOMAP=all
app=001_BlazeRegulatorNET/src/bin/Debug/net48
cp -n stubs/BRConfig.ini "$app/BRConfig.stand-in.ini"
(cd "$app" && exec mono BlazeRegulatorNET.exe BRConfig.stand-in.ini) &
cd stubs/renegadeserver/bin/Debug/net48 && exec mono renegadeserver.exe
