#!/usr/bin/env bash
# Builds every part, the stand-ins and the examples, then runs all tests under Mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
gcc -shared -fPIC -o stubs/kernel32/libkernel32.so stubs/kernel32/kernel32.c
dotnet build symeRa.slnx
xvfb-run -a mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" \
    symeRa/tests/bin/Debug/net48/symeRa.Tests.dll \
    symeRaOutlook/tests/bin/Debug/net48/symeRaOutlook.Tests.dll \
    OEAPIINITCOM/tests/bin/Debug/net48/Interop.OEAPIINITCOM.Tests.dll \
    OEAPI/tests/bin/Debug/net48/Interop.OEAPI.Tests.dll \
    symeRaPlugin/tests/bin/Debug/net48/symeRaPlugin.Tests.dll -noshadow
