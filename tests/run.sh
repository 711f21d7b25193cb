#!/usr/bin/env bash
# Builds everything and runs every test project under Mono; needs DISPLAY (Xvfb), the stub
# printers (stubs/printers/setup.sh) and MONO_IOMAP=all, which it sets.
set -eo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
dotnet build tests/SELVINIA.Tests/SELVINIA.Tests.vbproj -nologo -v q -clp:ErrorsOnly
dotnet build examples/ViewerExample/ViewerExample.vbproj -nologo -v q -clp:ErrorsOnly
dotnet build tests/PDFPrintButtons.Tests/PDFPrintButtons.Tests.vbproj -nologo -v q -clp:ErrorsOnly
node --check SELVINIA/JRPDFPRINT.js
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
status=0
rm -f /tmp/xunit.out
for dll in tests/SELVINIA.Tests/bin/Debug/net48/SELVINIA.Tests.dll tests/PDFPrintButtons.Tests/bin/Debug/net48/PDFPrintButtons.Tests.dll; do
  (cd "$(dirname "$dll")" && mono "$runner" "$(basename "$dll")" -parallel none -noshadow) | tee -a /tmp/xunit.out || status=1
done
exit $status
