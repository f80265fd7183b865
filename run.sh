#!/usr/bin/env bash
# ./run.sh test                  builds everything and runs all tests
# ./run.sh SetLicense [args]     starts the licence tool
# ./run.sh JalsaVex [args]       starts the main program
set -e
cd "$(dirname "$0")"
export MONO_IOMAP=all
packages=${NUGET_PACKAGES:-$HOME/.nuget/packages}
case "$1" in
  test)
    dotnet build tests/Tests.vbproj -nologo -v q
    tmp=$(mktemp -d)
    export MONO_REGISTRY_PATH=$tmp/registry HOME=$tmp/home
    mkdir -p "$MONO_REGISTRY_PATH" "$HOME"
    set +e
    xvfb-run -a mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" tests/bin/Debug/net48/Tests.dll -parallel none -noshadow | tee "$tmp/out"
    rc=${PIPESTATUS[0]}
    total=$(grep -oP 'Total: \K[0-9]+' "$tmp/out" | tail -1); failed=$(grep -oP 'Failed: \K[0-9]+' "$tmp/out" | tail -1); errors=$(grep -oP 'Errors: \K[0-9]+' "$tmp/out" | tail -1)
    echo "$(( ${total:-0} - ${failed:-0} )) passed, $(( ${failed:-0} + ${errors:-0} )) failed"
    exit $rc ;;
  SetLicense)
    dotnet build 001_SetLicense/src/SetLicense.vbproj -nologo -v q
    shift; exec xvfb-run -a mono 001_SetLicense/src/bin/Debug/net48/swsmw.exe "$@" ;;
  *) sed -n '2,4p' "$0"; exit 2 ;;
esac
