#!/usr/bin/env bash
# Builds the program, the stand-ins in stubs/ and the tests, then runs the tests under Mono
# (and under Xvfb where there is no display).
set -euo pipefail
cd "$(dirname "$0")"
dotnet build tests/ContinuumLogReader.Tests.vbproj -nologo -v q
# The native stand-in for user32 and kernel32, beside the program and beside the tests.
for out in src/bin/Debug/net48 tests/bin/Debug/net48; do
    gcc -shared -fPIC -o "$out/libuser32.so" stubs/winapi/winapi.c
    gcc -shared -fPIC -o "$out/libkernel32.so" stubs/winapi/winapi.c
done
# The runner sits beside the tests, so Application.StartupPath, where Data.xml is kept, is there.
runner=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48
cp "$runner"/* tests/bin/Debug/net48/
run=(timeout 900 mono tests/bin/Debug/net48/xunit.console.exe tests/bin/Debug/net48/ContinuumLogReader.Tests.dll -noshadow -parallel none)
if [ -z "${DISPLAY:-}" ]; then run=(xvfb-run -a "${run[@]}"); fi
MONO_IOMAP=all "${run[@]}"
