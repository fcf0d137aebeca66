#!/usr/bin/env bash
# Builds everything and runs all tests (Visual Basic, xunit) on Mono under Xvfb.
set -e
top=$(cd "$(dirname "$0")" && pwd)
"$top/build.sh"
dotnet build -c Release "$top/tests/monitEM.Tests/monitEM.Tests.vbproj"
runner=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
# The tests keep their settings in a home of their own, apart from the user's.
export HOME=$(mktemp -d) MONO_IOMAP=all LD_PRELOAD="$top/stubs/ptyshim/ptyshim.so"
xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" "$top/tests/monitEM.Tests/bin/Release/net48/monitEM.Tests.dll" -parallel none -noshadow -xml "$HOME/results.xml" "$@" | tee "$HOME/out.txt"
status=${PIPESTATUS[0]}
python3 -c "import re,sys; a=re.search(r'total=\"(\d+)\" passed=\"(\d+)\" failed=\"(\d+)\" skipped=\"(\d+)\"', open(sys.argv[1]).read()); print(f'{a[2]} passed, {a[3]} failed, {a[4]} skipped')" "$HOME/results.xml"
exit $status
