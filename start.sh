#!/bin/bash
# Starts ShieldControl under Mono with the stand-ins: the printer on /dev/ttyUSB0, the update server on FTP.
source "$(dirname "$0")/scripts/common.sh"
build || exit 1
mono_config
trap 'kill $PIDS 2>/dev/null' EXIT
start_device /dev/ttyUSB0
start_ftp
mono "$ROOT/src/bin/Debug/net48/ShieldControl.exe"
