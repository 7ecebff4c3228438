#!/usr/bin/env bash
# Starts the program under Mono: builds everything, starts the SQL Server stand-in on 127.0.0.1:1433
# (data in elmelin.db, made from db/schema.sql when new), then runs ElmeLin.exe from its folder with
# the words given (form, user id, programmer). Without a display, run it under xvfb-run -a.
cd "$(dirname "$0")"
dotnet build ElmeLin.slnx -v q -nologo || exit 1
dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll "$PWD/elmelin.db" 1433 &
server=$!
trap 'kill $server' EXIT
until (echo > /dev/tcp/127.0.0.1/1433) 2>/dev/null; do sleep 0.2; done
cd src/bin/Debug/net48 && mono ElmeLin.exe "$@"
