#!/usr/bin/env bash
# Builds and starts MCU.exe under Mono with the database stand-in (stubs/OleDb.vb, PostgreSQL)
# and, where there is no display, under Xvfb. Its settings live in HKEY_CURRENT_USER\MCU_SEN
# (Mono keeps the registry under ~/.mono/registry); the first start asks for them.
set -e
cd "$(dirname "$0")/.."
bash src/db/setup.sh
dotnet build src/MCU.vbproj
cd src/bin/Debug/net48
export MONO_IOMAP=all
if [ -n "$DISPLAY" ]; then mono MCU.exe; else xvfb-run -a mono MCU.exe; fi
