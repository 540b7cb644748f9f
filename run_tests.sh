#!/usr/bin/env bash
# Builds everything and runs all tests under Mono and Xvfb; ends with "N passed, N failed".
set -u
cd "$(dirname "$0")"
dotnet build ORCASyohosen.sln -nologo -v q || { echo "0 passed, 1 failed"; exit 1; }
export LANG=ja_JP.UTF-8 MONO_IOMAP=all
rm -f /tmp/orca-test-*.xml
n=0
for dll in WelvaLia/tests/bin/Debug/net48/WelvaLia.Tests.dll ORCASyohosen/tests/bin/Debug/net48/ORCASyohosen.Tests.dll; do
  n=$((n+1))
  xvfb-run -a mono "$(dirname "$dll")/xunit.console.exe" "$dll" -noshadow -xml "/tmp/orca-test-$n.xml"
done
python3 - <<'PY'
import glob, sys, xml.etree.ElementTree as ET
p = f = 0
for x in glob.glob('/tmp/orca-test-*.xml'):
    for a in ET.parse(x).getroot().iter('assembly'):
        p += int(a.get('passed', 0)); f += int(a.get('failed', 0)) + int(a.get('errors', 0))
if not glob.glob('/tmp/orca-test-*.xml'): f += 1
print(f"{p} passed, {f} failed")
sys.exit(1 if f else 0)
PY
