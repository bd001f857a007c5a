#!/usr/bin/env bash
# Installs what a fresh machine lacks, builds every part and stand-in, and runs the tests.
set -euo pipefail
cd "$(dirname "$0")"

packages="mono-complete xvfb xauth xdotool libx11-dev gcc"
missing=""
for package in $packages; do
    dpkg -s "$package" >/dev/null 2>&1 || missing="$missing $package"
done
if [ -n "$missing" ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $missing >/dev/null
fi

dotnet build MediaControl.sln -nologo -v quiet

# The device installer starts C:\Program Files\Microsoft ActiveSync\CEAPPMGR.EXE, which Mono
# looks up as /Program Files/Microsoft ActiveSync/CEAPPMGR.EXE.
mkdir -p "/Program Files/Microsoft ActiveSync"
cp stubs/CEAPPMGR/bin/Debug/net48/CEAPPMGR.exe "/Program Files/Microsoft ActiveSync/CEAPPMGR.EXE"

nuget=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
xunit() {
    MONO_IOMAP=all xvfb-run -a mono "$nuget/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" Tests.dll -noshadow "$@"
}
cd tests/bin/Debug/net48
# The tray's tests run WMService's forms on a second thread, as the tray program does. Mono's X11
# forms on two threads can wait for ever on an event that the other thread took, so the client's
# forms are tested in a process without that thread.
xunit -class Tests.TrayTests | tee ../test.log
xunit -noclass Tests.TrayTests | tee -a ../test.log
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' ../test.log |
    awk '{ passed += $1 - $2 - $3 - $4; failed += $2 + $3; skipped += $4 }
        END { print passed " passed, " failed " failed, " skipped " skipped" }'
