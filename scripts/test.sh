#!/usr/bin/env bash
# Installs what is missing, builds, and runs every test under Mono; exits non-zero when one fails.
# The tests reach the SQL Server stand-in on a port of their own, as DBADMIN_TEST_SERVER.
STANDIN_PORT=14333
source "$(dirname "$0")/setup.sh"
export DBADMIN_TEST_SERVER="127.0.0.1,$STANDIN_PORT"
rm -rf "$BUILD/xunit" && mkdir -p "$BUILD/xunit"
NUGET=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
cp "$NUGET"/xunit.runner.console/2.9.3/tools/net48/* "$BUILD/xunit/"
# Mono's file dialogs remember their last folder in ~/.mono and fall back to ~/Desktop once it is
# gone (each test deletes its folder), and a save dialog refuses to save while that is missing too:
# the tests run with a home of their own that has one.
rm -rf "$BUILD/home" && mkdir -p "$BUILD/home/Desktop"
export HOME="$BUILD/home"
set +e
mono "$BUILD/xunit/xunit.console.exe" \
  "$ROOT"/tests/DbOpt.Tests/bin/Debug/DbOpt.Tests.dll \
  "$ROOT"/tests/DbTools.Tests/bin/Debug/DbTools.Tests.dll \
  "$ROOT"/tests/DbAdmin.Tests/bin/Debug/DbAdmin.Tests.dll \
  -noappdomain -parallel none -xml "$BUILD/results.xml"
rc=$?
set -e
python3 - "$BUILD/results.xml" <<'PY'
import sys, xml.etree.ElementTree as ET
a = ET.parse(sys.argv[1]).getroot().findall('assembly')
passed = sum(int(x.get('passed', 0)) for x in a)
failed = sum(int(x.get('failed', 0)) + int(x.get('errors', 0)) for x in a)
print(f"{passed} passed, {failed} failed")
PY
exit $rc
