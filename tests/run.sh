#!/bin/bash
# Builds every part and runs all tests under Mono, the WinForms ones inside Xvfb.
set -e
cd "$(dirname "$0")/.."
dotnet build Suite.sln -nologo -v q
export MONO_IOMAP=all
status=0
for dll in tests/*/bin/Debug/net48/*.Tests.dll; do
  (cd "$(dirname "$dll")" && xvfb-run -a mono xunit.console.exe "$(basename "$dll")" -noappdomain) || status=1
done
exit $status
