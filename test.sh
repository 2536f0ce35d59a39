#!/usr/bin/env bash
# Builds every project in VALRETRO.sln and runs all tests under Mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build VALRETRO.sln -nologo -v q
xvfb-run -a dotnet test VALRETRO.sln --no-build -nologo
