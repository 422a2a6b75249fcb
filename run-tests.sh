#!/usr/bin/env bash
# Builds every part (All.slnx) and runs the xunit tests under Mono; prints "N passed, N failed".
set -eu
cd "$(dirname "$0")"
dotnet build All.slnx -nologo -v q
export MONO_IOMAP=all
export MONO_REGISTRY_PATH="${MONO_REGISTRY_PATH:-$(mktemp -d)}"
export MONO_EVENTLOG_TYPE="local:$(mktemp -d)"
runner=$(ls -d ~/.nuget/packages/xunit.runner.console/*/tools/net48 | tail -1)/xunit.console.exe
results=$(mktemp -d)
status=0
for dll in tests/*/bin/Debug/net48/*Tests.dll; do
  xvfb-run -a mono "$runner" "$dll" -parallel none -noshadow -xml "$results/$(basename "$dll").xml" || status=1
done
python3 - "$results" $(ls tests/*/bin/Debug/net48/*Tests.dll | wc -l) <<'PY'
import glob, sys, xml.etree.ElementTree as ET
passed = failed = 0
for f in glob.glob(sys.argv[1] + "/*.xml"):
    for a in ET.parse(f).getroot().iter("assembly"):
        passed += int(a.get("passed")); failed += int(a.get("failed")) + int(a.get("errors", "0"))
failed += int(sys.argv[2]) - len(glob.glob(sys.argv[1] + "/*.xml"))  # a runner that wrote no result
print(f"{passed} passed, {failed} failed")
PY
exit $status
