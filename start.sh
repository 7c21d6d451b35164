#!/usr/bin/env bash
# Builds ElmeVex, starts the SQL Server and SMS gateway stand-in on the database kept in
# ~/.elmevex, then the program; the stand-in ends when the program ends.
set -e
cd "$(dirname "$0")"
dotnet build src/ElmeVex.vbproj -nologo -v q
dotnet build stubs/SqlServer/SqlServer.vbproj -nologo -v q
mkdir -p "$HOME/.elmevex"
mono stubs/SqlServer/bin/Debug/net48/SqlServer.exe "$HOME/.elmevex/ElmeVex.db" &
server=$!
trap 'kill $server' EXIT
until (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null; do sleep 0.2; done
cd src/bin/Debug/net48
MONO_IOMAP=all http_proxy=http://127.0.0.1:8025 mono ElmeVex.exe
