#!/usr/bin/env bash
# Builds every part that is in the build and runs every test: bash build.sh
# net48 tests run under mono with xunit's console runner (under xvfb-run where it is there, for
# WinForms), one test at a time: Mono's WinForms and libgdiplus share one X display and are not safe
# across threads. A run that hangs is stopped after 15 minutes. netstandard/net tests run with
# dotnet test. Ends with the line "N passed, N failed".
set -u
cd "$(dirname "$0")"
export MONO_IOMAP=all
status=0; passed=0; failed=0
log=$(mktemp)

# Projects built, in order (stand-ins first, then the parts, then the tests).
projects=(
  stubs/DevExpress.Utils/DevExpress.Utils.csproj
  stubs/DevExpress.XtraEditors/DevExpress.XtraEditors.csproj
  stubs/DevExpress.XtraCharts/DevExpress.XtraCharts.csproj
  stubs/DevExpress.XtraTreeList/DevExpress.XtraTreeList.csproj
  stubs/DevExpress.XtraNavBar/DevExpress.XtraNavBar.csproj
  stubs/DevExpress.Spreadsheet/DevExpress.Spreadsheet.csproj
  stubs/SciChart/SciChart.csproj
  stubs/DevExpress.Xpf/DevExpress.Xpf.csproj
  stubs/AKSHASP/AKSHASP.csproj
  stubs/Shafer/Shafer.csproj
  stubs/CrypKeyCOM7Lib/CrypKeyCOM7Lib.csproj
  stubs/C1.Win.C1FlexGrid/C1.Win.C1FlexGrid.csproj
  stubs/C1.Win.C1FlexGrid.Classic/C1.Win.C1FlexGrid.Classic.csproj
  stubs/ArrowAPIService/ArrowAPIService.csproj
  stubs/System.Windows.Forms.DataVisualization/System.Windows.Forms.DataVisualization.csproj
  004_IQTransfer/src/IQTransfer.vbproj
  001_CodeBase/src/eLManager.csproj
  002_CodeBase/src/CodeBase.vbproj
  tests/IQTransfer.Tests/IQTransfer.Tests.vbproj
  tests/CodeBase.Controls.Tests/CodeBase.Controls.Tests.vbproj
  006_HASPKeyFind/src/HASPKeyFind.csproj
  tests/HASPKeyFind.Tests/HASPKeyFind.Tests.csproj
  tests/CodeBase.Licence.Tests/CodeBase.Licence.Tests.vbproj
  tests/CodeBase.Grid.Tests/CodeBase.Grid.Tests.vbproj
  tests/CodeBase.Fluid.Tests/CodeBase.Fluid.Tests.vbproj
  tests/CodeBase.Dialogs.Tests/CodeBase.Dialogs.Tests.vbproj
  007_ParametricDataDotNetStandard/src/ParametricDataDotNetStandard.csproj
  005_Viewer/src/Viewer.csproj
  tests/ParametricData.Tests/ParametricData.Tests.csproj
  examples/HostExample/HostExample.vbproj
  tests/CodeBase.Model.Tests/CodeBase.Model.Tests.vbproj
  tests/CodeBase.Junction.Tests/CodeBase.Junction.Tests.vbproj
  tests/eLManager.Tests/eLManager.Tests.csproj
  tests/CodeBase.Viewer.Tests/CodeBase.Viewer.Tests.vbproj
)
# net48 test assemblies run under mono.
mono_tests=(
  tests/IQTransfer.Tests/bin/Debug/net48/IQTransfer.Tests.dll
  tests/CodeBase.Controls.Tests/bin/Debug/net48/CodeBase.Controls.Tests.dll
  tests/HASPKeyFind.Tests/bin/Debug/net48/HASPKeyFind.Tests.dll
  tests/CodeBase.Licence.Tests/bin/Debug/net48/CodeBase.Licence.Tests.dll
  tests/CodeBase.Grid.Tests/bin/Debug/net48/CodeBase.Grid.Tests.dll
  tests/CodeBase.Fluid.Tests/bin/Debug/net48/CodeBase.Fluid.Tests.dll
  tests/CodeBase.Dialogs.Tests/bin/Debug/net48/CodeBase.Dialogs.Tests.dll
  tests/CodeBase.Model.Tests/bin/Debug/net48/CodeBase.Model.Tests.dll
  tests/CodeBase.Junction.Tests/bin/Debug/net48/CodeBase.Junction.Tests.dll
  tests/eLManager.Tests/bin/Debug/net48/eLManager.Tests.dll
  tests/CodeBase.Viewer.Tests/bin/Debug/net48/CodeBase.Viewer.Tests.dll
)
# test projects run with dotnet test.
dotnet_tests=(
  tests/ParametricData.Tests/ParametricData.Tests.csproj
)

echo "== build stubs/native/libwinstubs.so"
gcc -shared -fPIC -O2 -o stubs/native/libwinstubs.so stubs/native/winstubs.c -lm \
  $(/usr/bin/python3-config --embed --includes --ldflags) || { echo "BUILD FAILED: stubs/native"; status=1; }

for p in "${projects[@]}"; do
  echo "== build $p"
  dotnet build "$p" -nologo -v q -clp:ErrorsOnly || { echo "BUILD FAILED: $p"; status=1; }
done

runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
# -noreset: the display stays up when its first client (libgdiplus reading the DPI) lets go of it.
xvfb=""; command -v xvfb-run >/dev/null && xvfb="xvfb-run -a -n $((200 + RANDOM % 500)) -s -noreset"
for t in "${mono_tests[@]}"; do
  echo "== test $t"
  $xvfb timeout -k 30 900 mono "$runner" "$t" -noshadow -parallel none 2>&1 | tee "$log"
  line=$(grep -E "Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+" "$log" | tail -1)
  if [ -z "$line" ]; then echo "TESTS DID NOT RUN: $t"; status=1; failed=$((failed + 1)); continue; fi
  total=$(sed -E 's/.*Total: ([0-9]+).*/\1/' <<<"$line"); err=$(sed -E 's/.*Errors: ([0-9]+).*/\1/' <<<"$line")
  fl=$(sed -E 's/.*Failed: ([0-9]+).*/\1/' <<<"$line"); sk=$(sed -E 's/.*Skipped: ([0-9]+).*/\1/' <<<"$line")
  passed=$((passed + total - fl - sk)); failed=$((failed + fl + err))
  [ "$fl" = 0 ] && [ "$err" = 0 ] || status=1
done
for t in "${dotnet_tests[@]}"; do
  echo "== test $t"
  dotnet test "$t" -nologo 2>&1 | tee "$log"
  line=$(grep -E "(Passed|Failed)! +- Failed: +[0-9]+, Passed: +[0-9]+" "$log" | tail -1)
  if [ -z "$line" ]; then echo "TESTS DID NOT RUN: $t"; status=1; failed=$((failed + 1)); continue; fi
  fl=$(sed -E 's/.*Failed: +([0-9]+),.*/\1/' <<<"$line"); ps=$(sed -E 's/.*Passed: +([0-9]+),.*/\1/' <<<"$line")
  passed=$((passed + ps)); failed=$((failed + fl))
  [ "$fl" = 0 ] || status=1
done
rm -f "$log"
echo "$passed passed, $failed failed"
exit $status
