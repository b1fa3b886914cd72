# Shell glue shared by start.sh and test.sh: builds, and prepares what Mono and the stand-ins need.
ROOT=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
export MONO_IOMAP=all
RUN=${RUN:-/tmp/shieldcontrol}
mkdir -p "$RUN"

# Mono's SerialPort sets RTS/DTR, which a pty refuses: a copy of Mono's config maps set_signal to a
# harmless call and every other function of the helper to itself.
mono_config() {
    local lib=/usr/lib/libMonoPosixHelper.so entries
    entries=$(nm -D --defined-only $lib | awk -v lib=$lib '$2=="T" && $3!="set_signal" {printf "<dllentry dll=\"%s\" name=\"%s\" target=\"%s\"/>", lib, $3, $3}')
    entries="$entries<dllentry dll=\"libc.so.6\" name=\"set_signal\" target=\"getpid\"/>"
    sed "s|\(<dllmap dll=\"MonoPosixHelper\" target=\"\$mono_libdir/libMonoPosixHelper.so\" os=\"!windows\" />\)|\1<dllmap dll=\"MonoPosixHelper\" os=\"!windows\">$entries</dllmap>|" \
        /etc/mono/config > "$RUN/mono.config"
    export MONO_CONFIG="$RUN/mono.config"
}

build() {
    local p
    for p in src stubs/ShieldDevice; do
        dotnet build "$ROOT/$p" -nologo -v q > "$RUN/build.log" || { grep error "$RUN/build.log"; return 1; }
    done
}

# The printer's stand-in on a pseudo-terminal linked at $1; its state goes to $RUN/device.state.
start_device() {
    socat pty,raw,echo=0,link="$1" \
        EXEC:"mono $ROOT/stubs/ShieldDevice/bin/Debug/net48/ShieldDevice.exe $RUN/device.state" &
    PIDS="$PIDS $!"
    for _ in $(seq 50); do [ -e "$1" ] && break; sleep 0.1; done
}

# The update servers' names point at this machine; the FTP stand-in serves a copy of stubs/ftp.
start_ftp() {
    grep -q "updates.example" /etc/hosts ||
        echo "127.0.0.1 updates.example www.updates.example firmware.example device-vendor.example www.device-vendor.example" >> /etc/hosts
    rm -rf "$RUN/ftp" && cp -r "$ROOT/stubs/ftp" "$RUN/ftp"
    /usr/bin/python3 "$ROOT/stubs/ftp_server.py" "$RUN/ftp" > "$RUN/ftp.log" 2>&1 &
    PIDS="$PIDS $!"
    sleep 1
}
