#!/usr/bin/env bash
# Starts the program: builds it if needed, installs the language files where it reads them
# (AllUsersApplicationData under Mono) and runs the exe under Mono with MONO_IOMAP=all.
set -e
cd "$(dirname "$0")"
dotnet build src/WindowsApplication1.vbproj -nologo -v q
out=src/bin/Debug/net48
dati=/usr/share/WindowsApplication1/WindowsApplication1/1.0.0
mkdir -p "$dati"
cp -r "$out/Lingua" "$dati/"
export MONO_IOMAP=all
cd "$out"
exec mono WindowsApplication1.exe "$@"
