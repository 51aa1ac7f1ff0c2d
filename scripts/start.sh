#!/usr/bin/env bash
# Starts the program. Without a job it runs as the installer leaves it: 006 RPSElevation installs
# the USB drivers (stand-in) and starts ramvmain -Elevated. With a job it runs ramvmain <job> <args>.
. "$(dirname "$0")/env.sh"
if [ $# -eq 0 ]; then
    mono "$ROOT/006_RPSElevation/src/bin/Debug/net48/RPSElevation.exe"
else
    mono "$INSTALL/bin/ramvmain.exe" "$@"
fi
