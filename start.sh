#!/usr/bin/env bash
# Builds ISMon and starts it under Mono. Run it on a desktop, or under Xvfb as the README shows.
set -euo pipefail
cd "$(dirname "$0")"
# Windows always has the per-user Run key that "Run at startup" reads; Mono's registry starts without it.
mkdir -p ~/.mono/registry/CurrentUser/software/microsoft/windows/currentversion/run
dotnet build src
MONO_IOMAP=all exec mono src/bin/Debug/net48/ISMon.exe
