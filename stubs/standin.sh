# Start glue, sourced by start.sh and tests/run.sh: prepares the stand-in Windows machine in a
# state folder and sets the environment that points Mono, the WMI stand-in and the program at it.
#   standin_build              builds the program and the stand-ins (Release)
#   standin_prepare STATE      on the first run copies the seed into STATE (drive C: is the folder
#                              drive_c, linked as "C:" for MONO_IOMAP; PATH cannot hold a colon);
#                              always puts the stand-in programs in place; exports the environment
#   standin_updates STATE      starts the update server stand-in for STATE (a throwaway
#                              certificate, trusted in STATE's HOME only); pid in standin_pids
#   standin_run STATE CMD...   runs CMD in STATE with updates.example pointing at 127.0.0.1
#                              (a private /etc/hosts in a mount namespace of its own)
#   standin_display            starts Xvfb when there is no DISPLAY
standin_root=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
standin_pids=""
trap 'kill $standin_pids 2>/dev/null' EXIT

standin_build() {
    dotnet build "$standin_root/DordeTro.slnx" -c Release -nologo -v q -clp:ErrorsOnly\;NoSummary "$@" >&2
}

standin_prepare() {
    local state=$1 seed="$standin_root/stubs/seed" out="bin/Release/net48"
    if [ ! -d "$state" ]; then
        mkdir -p "$state"
        cp -r "$seed/registry" "$seed/home" "$seed/wmi" "$seed/updates" "$state/"
        cp -r "$seed/C" "$state/drive_c"
        ln -s drive_c "$state/C:"
    fi
    local sys="$state/drive_c/Windows/System32" office="$state/drive_c/Program Files/Microsoft Office/root/Office16"
    mkdir -p "$sys" "$office"
    for p in cmd powercfg powershell; do
        install -m 755 "$standin_root/stubs/$p/$out/$p.exe" "$sys/$p.exe"
    done
    install -m 755 "$standin_root/stubs/winword/$out/WINWORD.exe" "$office/WINWORD.EXE"
    # The update server offers the program as built.
    install -m 644 "$standin_root/src/$out/DordeTro.exe" "$state/updates/DordeTro.exe"
    set -a
    . "$seed/environment"
    set +a
    # windir is the real path of the Windows folder: Mono's shell-execute drops a drive letter.
    export windir="$state/drive_c/Windows"
    # XIM off: Mono crashes now and then in libX11 (_XUnregisterFilter) when windows come and go.
    export MONO_REGISTRY_PATH="$state/registry" HOME="$state/home" STANDIN_WMI="$state/wmi" MONO_IOMAP=all MONO_WINFORMS_XIM_STYLE=disabled
    export PATH="$sys:$PATH"
}

standin_updates() {
    local dir="$1/updates"
    if [ ! -f "$dir/server.pfx" ]; then
        openssl req -x509 -newkey rsa:2048 -nodes -days 30 -subj /CN=updates.example \
            -addext subjectAltName=DNS:updates.example -keyout "$dir/server.key" -out "$dir/server.crt" 2>/dev/null
        openssl pkcs12 -export -passout pass: -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1 \
            -inkey "$dir/server.key" -in "$dir/server.crt" -out "$dir/server.pfx"
        HOME="$1/home" cert-sync --quiet --user "$dir/server.crt" >/dev/null
    fi
    mono "$standin_root/stubs/updateserver/bin/Release/net48/updateserver.exe" "$dir" >>"$dir/server.log" 2>&1 &
    standin_pids="$standin_pids $!"
    for _ in $(seq 50); do (echo >/dev/tcp/127.0.0.1/443) 2>/dev/null && break; sleep 0.1; done
}

standin_run() {
    local state=$1; shift
    printf '127.0.0.1 localhost\n127.0.0.1 updates.example\n' >"$state/hosts"
    cd "$state"
    unshare -m sh -c 'mount --bind "$0" /etc/hosts && exec "$@"' "$state/hosts" "$@"
}

standin_display() {
    if [ -z "${DISPLAY:-}" ]; then
        local n=99
        while [ -e "/tmp/.X$n-lock" ]; do n=$((n + 1)); done
        Xvfb ":$n" -screen 0 1280x1024x24 -nolisten tcp >/dev/null 2>&1 &
        standin_pids="$standin_pids $!"
        export DISPLAY=":$n"
        sleep 1
    fi
}
