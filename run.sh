#!/usr/bin/env bash
# ./run.sh build | test | SimpleVBNET | TestPing
# Builds everything (stand-ins too); runs the tests or a program through the Windows-host
# stand-in inside the network lab (stubs/host).
set -e
cd "$(dirname "$0")"
host=stubs/host/bin/hnhost
build() {
    mkdir -p stubs/host/bin
    gcc -O2 -no-pie -rdynamic -o $host stubs/host/launcher.c $(pkg-config --cflags --libs monosgen-2) -lX11 -lpthread
    dotnet build tests/Tests.vbproj -nologo -v q
}
inlab() {
    . stubs/host/lab.sh
    trap '[ -z "${xvfb:-}" ] || { kill $xvfb; wait $xvfb || true; }' EXIT
    MONO_IOMAP=all ip netns exec hnlab "$@"
}
case "$1" in
build) build ;;
test)
    build
    packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
    # In a PID namespace of their own, whose next process id is 40000: the tests run with an id
    # above 32767, as programs often do on Windows.
    inlab unshare --pid --fork --mount-proc sh -c 'echo 39999 > /proc/sys/kernel/ns_last_pid; "$@"' sh \
        "$PWD/$host" --debug "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" tests/bin/Debug/net48/Tests.dll -noappdomain -parallel none ;;
SimpleVBNET) build && inlab "$PWD/$host" SimpleVBNET/bin/Debug/net48/SimpleVBNET.exe ;;
TestPing) build && inlab "$PWD/$host" TestPing/bin/Debug/net48/TestPing.exe ;;
*) echo "usage: $0 build|test|SimpleVBNET|TestPing" >&2; exit 2 ;;
esac
