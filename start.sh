#!/bin/bash
# Starts one of the programs as installed: bash start.sh WebInstaller | WEB
# Builds both programs and the stand-ins in stubs/, installs them into the folder that the code
# names (C:\Program Files\WEB認証2, which MONO_IOMAP=all maps to /Program Files/WEB認証2), starts
# the service stand-in on 127.0.0.1:${PORT:-8080} unless it runs already, points both URL settings
# at it, and runs the program from the install folder.
set -e
cd "$(dirname "$0")"
dir="/Program Files/WEB認証2"
port=${PORT:-8080}
for project in 001_WebInstaller/src 002_WEB/src stubs/NTRsupport; do
    dotnet build -c Release -v q --nologo "$project" -o "$dir"
done
dotnet build -c Release -v q --nologo stubs/NinshoService -o stubs/NinshoService/out
sed -i "s#https://www\.[a-z.-]*\.example#http://127.0.0.1:$port#" "$dir/WebInstaller.exe.config" "$dir/WEB.exe.config"
if ! (echo > "/dev/tcp/127.0.0.1/$port") 2>/dev/null; then
    mono stubs/NinshoService/out/NinshoService.exe "$port" &
    sleep 2
fi
MONO_IOMAP=all MONO_PATH="$dir" mono "$dir/$1.exe"
