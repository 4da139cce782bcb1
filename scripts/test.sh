#!/usr/bin/env bash
# Builds MCU and runs all its tests: installs what a fresh Debian machine lacks, starts the local
# PostgreSQL cluster with a fresh main and remote database, then runs the tests under Xvfb.
set -e
cd "$(dirname "$0")/.."
missing=""
command -v mono >/dev/null || missing="$missing mono-complete"
command -v xvfb-run >/dev/null || missing="$missing xvfb xauth"
command -v pg_ctlcluster >/dev/null || missing="$missing postgresql"
fc-list :lang=zh 2>/dev/null | grep -q . || missing="$missing fonts-wqy-microhei"
if [ -n "$missing" ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $missing >/dev/null
fi
bash src/db/setup.sh --fresh
export MONO_IOMAP=all
xvfb-run -a dotnet test tests/MCU.Tests.vbproj
