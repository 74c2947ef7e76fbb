# Start glue, sourced by start.sh and tests/run.sh: prepares the stand-in Windows machine in a
# state folder and sets the environment that points Mono, the WMI stand-in and the program at it.
#   standin_build              builds the program and the stand-ins (Release)
#   standin_prepare STATE      on the first run copies the seed into STATE (drive C: is the folder
#                              drive_c, linked as "C:" for MONO_IOMAP; PATH cannot hold a colon);
#                              always puts the stand-in programs in place; exports the environment
#   standin_display            starts Xvfb when there is no DISPLAY
standin_root=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)

standin_build() {
    dotnet build "$standin_root/DordeTro.slnx" -c Release -nologo -v q -clp:ErrorsOnly\;NoSummary "$@" >&2
}

standin_prepare() {
    local state=$1 seed="$standin_root/stubs/seed" out="bin/Release/net48"
    if [ ! -d "$state" ]; then
        mkdir -p "$state"
        cp -r "$seed/registry" "$seed/home" "$seed/wmi" "$state/"
        cp -r "$seed/C" "$state/drive_c"
        ln -s drive_c "$state/C:"
    fi
    local sys="$state/drive_c/Windows/System32" office="$state/drive_c/Program Files/Microsoft Office/root/Office16"
    mkdir -p "$sys" "$office"
    for p in cmd powercfg powershell; do
        install -m 755 "$standin_root/stubs/$p/$out/$p.exe" "$sys/$p.exe"
    done
    install -m 755 "$standin_root/stubs/winword/$out/WINWORD.exe" "$office/WINWORD.EXE"
    set -a
    . "$seed/environment"
    set +a
    # windir is the real path of the Windows folder: Mono's shell-execute drops a drive letter.
    export windir="$state/drive_c/Windows"
    # XIM off: Mono crashes now and then in libX11 (_XUnregisterFilter) when windows come and go.
    export MONO_REGISTRY_PATH="$state/registry" HOME="$state/home" STANDIN_WMI="$state/wmi" MONO_IOMAP=all MONO_WINFORMS_XIM_STYLE=disabled
    export PATH="$sys:$PATH"
}

standin_display() {
    if [ -z "${DISPLAY:-}" ]; then
        local n=99
        while [ -e "/tmp/.X$n-lock" ]; do n=$((n + 1)); done
        Xvfb ":$n" -screen 0 1280x1024x24 -nolisten tcp >/dev/null 2>&1 &
        standin_xvfb=$!
        trap 'kill $standin_xvfb 2>/dev/null' EXIT
        export DISPLAY=":$n"
        sleep 1
    fi
}
