#!/usr/bin/env bash
# The test command: installs what is missing, builds the solution, runs every test assembly under Xvfb.
set -e
cd "$(dirname "$0")"
bash install.sh
dotnet build DynaPlot.sln -nologo -v q
runner=$(ls "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
assemblies=$(ls tests/*/bin/Debug/net48/*.Tests.dll)
export MONO_IOMAP=all
results=$(mktemp -d)
run_tests() {
  status=0
  timeout 1200 xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" $assemblies -parallel none -noshadow -xml "$results/all.xml" || status=$?
}
run_tests
# A runner that hung or died (timeout, or a crash in the native graphics library) is run once more;
# failed tests end with status 1 and are not repeated.
if [ $status -ge 124 ]; then
  echo "the test runner ended with status $status; running the tests once more"
  run_tests
fi
python3 - "$results/all.xml" <<'PY'
import sys, xml.etree.ElementTree as ET
runs = ET.parse(sys.argv[1]).getroot().findall("assembly")
total = sum(int(a.get("total", 0)) for a in runs)
failed = sum(int(a.get("failed", 0)) + int(a.get("errors", 0)) for a in runs)
skipped = sum(int(a.get("skipped", 0)) for a in runs)
print(f"Tests: {total - failed - skipped} passed, {failed} failed, {skipped} skipped")
PY
exit $status
