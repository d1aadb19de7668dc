#!/usr/bin/env bash
# Builds every part and runs all tests under Mono (with Xvfb for the GUI tests).
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build CouponGen.sln -c Debug -nologo -v q
runner=$(ls -d "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
rm -f tests/results.xml
status=0
# the tests write per-user files (settings, structures.svf): keep them in a folder of their own
export XDG_CONFIG_HOME=$(mktemp -d)
mkdir -p "$XDG_CONFIG_HOME/CouponGen"
xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" tests/bin/Debug/net48/Tests.dll -noshadow -xml tests/results.xml || status=$?
python3 -c "import xml.etree.ElementTree as E;a=E.parse('tests/results.xml').getroot().find('assembly');print(f\"{a.get('passed')} passed, {a.get('failed')} failed, {a.get('skipped')} skipped\")"
exit $status
