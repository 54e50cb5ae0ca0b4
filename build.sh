#!/usr/bin/env bash
# Installs what is missing (Mono, Xvfb, gcc), builds every part, stand-in and test project of the
# solution, and runs all tests under Mono on a virtual display. Run from anywhere: bash build.sh
set -euo pipefail
cd "$(dirname "$0")"
need=""
command -v mono >/dev/null || need="$need mono-complete"
command -v Xvfb >/dev/null || need="$need xvfb"
command -v gcc >/dev/null || need="$need gcc"
/usr/bin/python3 -c "import pyftpdlib" 2>/dev/null || need="$need python3 python3-pyftpdlib"
if [ -n "$need" ]; then
  apt-get update && DEBIAN_FRONTEND=noninteractive apt-get install -y $need
fi
if [ -z "${DISPLAY:-}" ]; then
  export DISPLAY=:99
  pgrep -f "^Xvfb :99 " >/dev/null || (Xvfb :99 -screen 0 1280x1024x24 -noreset >/dev/null 2>&1 &)
  sleep 1
fi
export MONO_IOMAP=all
export LD_LIBRARY_PATH="$PWD/stubs/kernel32${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}"
# native stand-ins (see README: Stand-ins)
gcc -shared -fPIC -o stubs/ftd2xx/libftd2xx.so stubs/ftd2xx/ftd2xx.c
gcc -shared -fPIC -o stubs/kernel32/libkernel32.so stubs/kernel32/kernel32.c
gcc -shared -fPIC -o stubs/thermostat/libptyfix.so stubs/thermostat/ptyfix.c -ldl
dotnet build ObservatorySuite.sln
set +e
# 005's main window is made once per process (as the program does), so each of its test classes
# runs in a test process of its own; the test projects run one at a time (the GUI tests time their devices).
dotnet test ObservatorySuite.sln -m:1 --no-build --filter "FullyQualifiedName!~ASCOMSolraVex.Tests." 2>&1 | tee /tmp/observatory-tests.log
rc=${PIPESTATUS[0]}
for c in StartTests MainWindowTests MainWindowTests+DomeStateTests SettingsWindowTests TelescopeAndWeatherTests DriverTests DriverTests+DisconnectTests; do
  dotnet test tests/005_ASCOMSolraVex/ASCOMSolraVex.Tests.vbproj --no-build --filter "FullyQualifiedName~ASCOMSolraVex.Tests.$c." 2>&1 | tee -a /tmp/observatory-tests.log
  [ "${PIPESTATUS[0]}" = 0 ] || rc=1
done
set -e
grep -E "^(Passed|Failed)!" /tmp/observatory-tests.log \
  | sed -E 's/.*Failed: *([0-9]+), Passed: *([0-9]+).*/\1 \2/' \
  | awk '{f+=$1; p+=$2} END {printf "Tests: %d passed, %d failed\n", p, f}'
exit $rc
