#!/usr/bin/env bash
# Builds and starts the agent in run/agent, laid out as its Windows install would be (the built
# files, empty Cache and Logs, and C:/Dordano, where MONO_IOMAP puts what the code keeps in
# C:\Dordano\), with the stand-ins of stubs/: the update server on a loopback port
# over run/updates (reached through http_proxy), and cmd.exe and Outlook.exe first on PATH.
# The stand-in stops when the agent exits. PORT picks the port (default 8931).
set -euo pipefail
top=$(cd "$(dirname "$0")" && pwd)
run=$top/run
port=${PORT:-8931}
dotnet build "$top/src" -o "$run/agent"
dotnet build "$top/stubs/UpdateServer" -o "$run/server"
mkdir -p "$run/agent/Cache" "$run/agent/Logs" "$run/agent/C:/Dordano" "$run/updates/launcher"
[ -f "$run/updates/notice.dat" ] || echo "Scheduled maintenance on Saturday from 22:00" > "$run/updates/notice.dat"
# Any .NET exe with a file version serves as Launcher.exe and DordanoWatchDog.exe: the stand-in's own.
cp "$run/server/UpdateServer.exe" "$run/updates/launcher/Launcher.exe"
cp "$run/server/UpdateServer.exe" "$run/updates/DordanoWatchDog.exe"
mono "$run/server/UpdateServer.exe" "$run/updates" "$port" &
server=$!
trap 'kill $server' EXIT
cd "$run/agent"
PATH="$top/stubs:$PATH" MONO_IOMAP=all http_proxy=http://127.0.0.1:$port mono Agent.exe
