#!/usr/bin/env bash
# Starts the portal stand-in (stubs/Portal, account alice / secret), then the example pointed at it
# through http_proxy, which is set for the example's process only.
set -e
cd "$(dirname "$0")/.."
dotnet build stubs/Portal -v q -nologo
dotnet build example -v q -nologo
mono stubs/Portal/bin/Debug/net48/Portal.exe 8765 alice secret &
trap 'kill $!' EXIT
sleep 1
http_proxy=http://127.0.0.1:8765 mono example/bin/Debug/net48/Example.exe
