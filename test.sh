#!/bin/bash
# Builds everything and runs the tests under Mono and Xvfb, with a registry folder of their own.
set -e
cd "$(dirname "$0")"
dotnet build tests/tests.vbproj -nologo -v q -clp:ErrorsOnly
[ "$(id -u)" = 0 ] && bash stubs/printer.sh
export MONO_REGISTRY_PATH=$(mktemp -d) MONO_IOMAP=all
runner=~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
set +e
xvfb-run -a -s "-screen 0 1280x1024x24" mono $runner tests/bin/Debug/net48/tests.dll "$@" | tee /tmp/xunit.$$.log
rc=${PIPESTATUS[0]}
rm -rf "$MONO_REGISTRY_PATH"
total=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*' /tmp/xunit.$$.log | tail -1 | tr -dc '0-9,' )
IFS=, read -r t e f <<< "$total"; rm -f /tmp/xunit.$$.log
[ -n "$t" ] && echo "$((t - e - f)) passed, $((e + f)) failed"
exit $rc
