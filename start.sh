#!/usr/bin/env bash
# Starts DordeTro under Mono on the stand-in Windows machine kept in ./state (or $DORDETRO_STATE),
# made from stubs/seed on the first run, with the update server stand-in; delete the folder to
# start the machine afresh.
# Arguments go to the program, e.g. ./start.sh debug
set -eu
. "$(dirname "$0")/stubs/standin.sh"
state=$(realpath -m "${DORDETRO_STATE:-$standin_root/state}")
standin_build
standin_prepare "$state"
standin_display
standin_updates "$state"
standin_run "$state" mono "$standin_root/src/bin/Release/net48/DordeTro.exe" "$@"
