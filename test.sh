#!/usr/bin/env bash
# Builds the whole suite and runs every test assembly (build/tests/*/*.Tests.dll) under Mono and Xvfb.
# Ends with the line "N passed, N failed".
set -eu
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build LexiumSuite.sln -nologo -v q -clp:ErrorsOnly
stubs/pdfprinter.sh   # stand-in printer (CUPS + cups-pdf) for the print test
gcc -shared -fPIC -o build/ptyshim.so stubs/ptyshim.c -ldl && export LD_PRELOAD=$PWD/build/ptyshim.so  # Mono SerialPort on a stand-in drive's pty (stubs/)
runner=$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
export MONO_GC_PARAMS=nursery-size=64m   # fewer collections while a test runs (see 003_DalleTix/tests/EachTestAlone.vb)
# Output goes to a file, not a pipe: stand-ins a crashed run leaves behind (socat, python3) would hold a pipe open.
# timeout leads its own process group, so what is left of the run is ended with it.
run() { timeout -k 10 1200 xvfb-run -a mono "$runner" $(ls build/tests/*/*.Tests.dll) -parallel none -noshadow >build/tests.log 2>&1 &
  local pid=$! rc; wait $pid; rc=$?; kill -- -$pid 2>/dev/null; cat build/tests.log; return $rc; }
set +e
run; rc=$?
# Mono 6.8 can still crash natively in libgdiplus (exit 134) or hang in its crash reporter (timeout, 124): once more
if [ $rc -ge 124 ]; then echo "mono ended with $rc: running the tests once more"; run; rc=$?; fi
set -e
grep -v 'GRAND TOTAL' build/tests.log | sed -n 's/.*Total: *\([0-9]*\), Errors: *\([0-9]*\), Failed: *\([0-9]*\), Skipped: *\([0-9]*\).*/\1 \2 \3 \4/p' |
  awk '{t+=$1; f+=$2+$3; s+=$4} END {printf "%d passed, %d failed\n", t-f-s, f}'
exit $rc
