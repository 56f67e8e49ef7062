#!/usr/bin/env bash
# Starts the FDS stand-in and the program wired to it through stubs/BRConfig.ini (copied beside the exe
# once), with ngircd (ircd/ngircd.conf, #br on 127.0.0.1:6667) and the chat servers' stand-in for the
# IRC bot. The FDS stand-in keeps this terminal: type player actions here (join NAME TEAM, say NAME text, ...).
set -e
cd "$(dirname "$0")/.."
dotnet build BlazeRegulatorNET.slnx -nologo -v q -clp:ErrorsOnly
export MONO_IOMAP=all
pgrep -x ngircd >/dev/null || ngircd -f ircd/ngircd.conf
grep -q renchat4.westwood.com /etc/hosts || echo "127.0.0.1 renchat4.westwood.com renchat2.westwood.com" >> /etc/hosts
pgrep -f wolchat.exe >/dev/null || mono stubs/wolchat/bin/Debug/net48/wolchat.exe &
# Help > Read Me runs notepad.exe: its stand-in shows the file with xmessage.
export PATH="$PWD/stubs/notepad:$PATH"
app=BlazeRegulatorNET/src/bin/Debug/net48
fds="$PWD/stubs/renegadeserver/bin/Debug/net48/"
# The example's folder paths are relative; the copy gets them absolute, as Shell needs for Run FDS Normal.
[ -f "$app/BRConfig.stand-in.ini" ] || sed "s#^\(FDSDir\|RenLogPath\)=.*#\1=$fds#" stubs/BRConfig.ini > "$app/BRConfig.stand-in.ini"
(cd "$app" && exec mono BlazeRegulatorNET.exe BRConfig.stand-in.ini) &
cd stubs/renegadeserver/bin/Debug/net48 && exec mono renegadeserver.exe
