#!/usr/bin/env bash
# Installs what the build and the tests need, builds the program and runs its tests under Mono and Xvfb.
# Arguments go to the xunit runner (e.g. -class RilevatoreVirtuale.Tests.TimbraturaTest).
set -euo pipefail
cd "$(dirname "$0")"
need=()
command -v mono >/dev/null || need+=(mono-complete)
command -v xvfb-run >/dev/null || need+=(xvfb xauth)
dpkg -s libsqlite3-0 >/dev/null 2>&1 || need+=(libsqlite3-0)
if [ ${#need[@]} -gt 0 ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}" >/dev/null
fi
dotnet build tests/RilevatoreVirtuale.Tests.vbproj -nologo -v q
# The runner sits beside the tests, so that Application.StartupPath is the program's folder with its
# language file, schema and data folder, as it is for the program itself.
cp ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/* tests/bin/Debug/net48/
export MONO_IOMAP=all LANG=it_IT.UTF-8
set +e
(cd tests/bin/Debug/net48 && xvfb-run -a -s "-screen 0 1280x1024x24" mono xunit.console.exe RilevatoreVirtuale.Tests.dll -parallel none -noshadow "$@") | tee tests/bin/xunit-out.txt
rc=${PIPESTATUS[0]}
set -e
awk -F'[:,]' '/Total:/ {t=$2+0; e=$4+0; f=$6+0; s=$8+0; printf "%d passed, %d failed, %d skipped\n", t-e-f-s, f+e, s}' tests/bin/xunit-out.txt | tail -1
exit $rc
