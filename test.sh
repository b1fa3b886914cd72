#!/bin/bash
# Builds ShieldControl and its tests and runs them under Xvfb against the stand-ins: the printer on
# /dev/ttyUSB9, a silent port on /dev/ttyUSB8, an echoing one on /dev/ttyUSB7, the update server on
# FTP; settings in a temporary folder.
RUN=/tmp/shieldcontrol-test
source "$(dirname "$0")/scripts/common.sh"
build || exit 1
dotnet build "$ROOT/tests/ShieldControl.Tests" -nologo -v q > "$RUN/build.log" || { grep error "$RUN/build.log"; exit 1; }
mono_config
trap 'kill $PIDS 2>/dev/null' EXIT
export XDG_DATA_HOME=$(mktemp -d)
start_device /dev/ttyUSB9
socat pty,raw,echo=0,link=/dev/ttyUSB8 SYSTEM:"cat > /dev/null" &
PIDS="$PIDS $!"
socat pty,raw,echo=0,link=/dev/ttyUSB7 SYSTEM:cat &
PIDS="$PIDS $!"
start_ftp
export SHIELD_PORT=/dev/ttyUSB9 SILENT_PORT=/dev/ttyUSB8 ECHO_PORT=/dev/ttyUSB7 SHIELD_STATE=$RUN/device.state FTP_ROOT=$RUN/ftp
# Mono reads the settings of the program that it runs: the runner's copy gets the program's config file.
rm -rf "$RUN/runner" && cp -r "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48" "$RUN/runner"
cp "$ROOT/src/bin/Debug/net48/ShieldControl.exe.config" "$RUN/runner/xunit.console.exe.config"
xvfb-run -a mono "$RUN/runner/xunit.console.exe" \
    "$ROOT/tests/ShieldControl.Tests/bin/Debug/net48/ShieldControl.Tests.dll" -xml "$RUN/results.xml" -noappdomain "$@"
rc=$?
printf "%s\n" "$(sed -n 's/.*<assembly [^>]* passed="\([0-9]*\)" failed="\([0-9]*\)".*/\1 passed, \2 failed/p' "$RUN/results.xml")"
exit $rc
