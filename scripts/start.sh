#!/usr/bin/env bash
# Builds and starts the program under Mono (under Xvfb when there is no display), with the
# stand-ins it needs. Config.xml is read from and written to the current folder.
source "$(dirname "$0")/setup.sh"
mono "$ROOT/DbAdmin/bin/Debug/DbAdmin.exe" "$@"
