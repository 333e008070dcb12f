#!/usr/bin/env bash
# Builds every part, the stand-ins and the examples, then runs all tests under Mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
gcc -shared -fPIC -o stubs/kernel32/libkernel32.so stubs/kernel32/kernel32.c
dotnet build symeRa.slnx
xvfb-run -a mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" \
    001_symeRa/tests/bin/Debug/net48/symeRa.Tests.dll \
    002_symeRaOutlook/tests/bin/Debug/net48/symeRaOutlook.Tests.dll \
    003_OEAPIINITCOM/tests/bin/Debug/net48/Interop.OEAPIINITCOM.Tests.dll \
    005_OEAPI/tests/bin/Debug/net48/Interop.OEAPI.Tests.dll \
    006_symeRaPlugin/tests/bin/Debug/net48/symeRaPlugin.Tests.dll -noshadow
