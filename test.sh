#!/usr/bin/env bash
# Installs what a fresh machine lacks, builds every part (Rest2009.slnx) and runs all xunit
# tests under Mono, inside xvfb-run. Ends with one line "N passed, N failed".
set -u
cd "$(dirname "$0")"

packages="mono-complete xvfb xauth fp-utils xdg-utils"
missing=""
for package in $packages; do
    dpkg -s "$package" >/dev/null 2>&1 || missing="$missing $package"
done
if [ -n "$missing" ]; then
    apt-get update && DEBIAN_FRONTEND=noninteractive apt-get install -y --no-install-recommends $missing || exit 1
fi

dotnet build Rest2009.slnx -c Release -nologo -v q -clp:ErrorsOnly || exit 1

nuget=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: *//')
runner="$nuget/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
results=$(mktemp -d)
export MONO_IOMAP=all
crashed=0
for assembly in */tests/bin/Release/net48/*.Tests.dll; do
    xml="$results/$(basename "$assembly").xml"
    xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" "$assembly" -parallel none -xml "$xml"
    # A runner that ended without writing its results counts as one failure.
    [ -s "$xml" ] || crashed=$((crashed + 1))
done

python3 - "$results" "$crashed" <<'PY'
import glob, sys, xml.etree.ElementTree as ET
passed, failed = 0, int(sys.argv[2])
for name in glob.glob(sys.argv[1] + "/*.xml"):
    for assembly in ET.parse(name).getroot().iter("assembly"):
        passed += int(assembly.get("passed"))
        failed += int(assembly.get("failed")) + int(assembly.get("errors"))
print(f"{passed} passed, {failed} failed")
sys.exit(1 if failed or not passed else 0)
PY
