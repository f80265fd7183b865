#!/usr/bin/env bash
# ./run.sh test                  builds everything and runs all tests
# ./run.sh SetLicense [args]     starts the licence tool
# ./run.sh JalsaVex [args]       starts the main program
set -e
cd "$(dirname "$0")"
export MONO_IOMAP=all
# Windows Forms need a display: the one there is, else Xvfb.
display() { if [ -n "$DISPLAY" ]; then "$@"; else xvfb-run -a "$@"; fi; }
case "$1" in
  test)
    dotnet build tests/Tests.vbproj -nologo -v q
    tmp=$(mktemp -d)
    export MONO_REGISTRY_PATH=$tmp/registry HOME=$tmp/home
    mkdir -p "$MONO_REGISTRY_PATH" "$HOME"
    set +e
    # Run in the output folder, also put on PATH, where the tool stand-ins (stubs/) are that the
    # program starts by bare file name: Mono finds those in the current folder, or on PATH unless
    # started with shell execute (as RegAdminTool.exe is).
    cd tests/bin/Debug/net48; export PATH="$PWD:$PATH"
    xvfb-run -a mono xunit.console.exe Tests.dll -parallel none -noshadow | tee "$tmp/out"
    rc=${PIPESTATUS[0]}
    total=$(grep -oP 'Total: \K[0-9]+' "$tmp/out" | tail -1); failed=$(grep -oP 'Failed: \K[0-9]+' "$tmp/out" | tail -1); errors=$(grep -oP 'Errors: \K[0-9]+' "$tmp/out" | tail -1)
    echo "$(( ${total:-0} - ${failed:-0} )) passed, $(( ${failed:-0} + ${errors:-0} )) failed"
    exit $rc ;;
  SetLicense)
    dotnet build 001_SetLicense/src/SetLicense.vbproj -nologo -v q
    shift; display mono 001_SetLicense/src/bin/Debug/net48/swsmw.exe "$@" ;;
  JalsaVex)
    dotnet build 001_SetLicense/src/SetLicense.vbproj -nologo -v q
    dotnet build 002_JalsaVex/src/JalsaVex.vbproj -nologo -v q
    # The registry (HKLM and HKCU) of these runs is kept under RUN_DIR (default .run/) between starts.
    RUN_DIR=${RUN_DIR:-$PWD/.run}
    export MONO_REGISTRY_PATH=$RUN_DIR/registry HOME=$RUN_DIR/home
    mkdir -p "$MONO_REGISTRY_PATH" "$HOME"
    # What an installer does: the licence tool's folder under "Pfad", and the key of the full window.
    printf 'Windows Registry Editor Version 5.00\r\n\r\n[HKEY_LOCAL_MACHINE\\Software\\Caldarex AG\\SOLIDWORKS Plugins]\r\n"Pfad"="%s"\r\n\r\n[HKEY_LOCAL_MACHINE\\Software\\Caldarex AG\\SOLIDWORKS Plugins14532]\r\n' "$PWD/001_SetLicense/src/bin/Debug/net48" > "$RUN_DIR/install.reg"
    # In the output folder, also put on PATH, where the tool stand-ins are (see the test command).
    cd 002_JalsaVex/src/bin/Debug/net48; export PATH="$PWD:$PATH"
    mono reg.exe import "$RUN_DIR/install.reg"
    shift; display mono JalsaVex.exe "$@" ;;
  *) sed -n '2,4p' "$0"; exit 2 ;;
esac
