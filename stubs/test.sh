#!/usr/bin/env bash
# Builds SmartMail, its stand-ins and the tests into bin/, starts the stand-in servers and runs
# the tests under Mono and Xvfb. Prints "N passed, N failed" and fails when a test fails.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/SmartMail.Tests/SmartMail.Tests.vbproj -nologo -v q
bash stubs/servers.sh
export LANG=en_US.UTF-8 MONO_IOMAP=all SMARTMAIL_DNS_SERVER=127.0.0.1 WINDIR="$(mktemp -d)"
runner=$(find ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48 -name xunit.console.exe)
cd bin
rm -f test-results.xml
status=0
xvfb-run -a mono "$runner" SmartMail.Tests.dll -noshadow -xml test-results.xml || status=$?
python3 - <<'PY'
import xml.etree.ElementTree as ET
a = ET.parse("test-results.xml").getroot().find("assembly")
print(f"{int(a.get('passed'))} passed, {int(a.get('failed')) + int(a.get('errors', 0))} failed")
PY
exit $status
