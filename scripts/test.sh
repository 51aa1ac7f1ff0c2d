#!/usr/bin/env bash
# Builds the solution and runs every part's tests under Mono, with Xvfb and the stand-ins started.
. "$(dirname "$0")/env.sh"
dotnet test "$ROOT/RPS.sln" --no-build -nologo
