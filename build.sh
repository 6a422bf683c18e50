#!/usr/bin/env bash
# Builds the whole suite; `./build.sh test` also runs every test under Mono and Xvfb.
# The tests run one folder of tests/ per process (namespace Tests.<Folder>), then the rest, then the VB tests:
# WinForms under Mono (libgdiplus) does not stand hundreds of forms in one long process.
set -eo pipefail
cd "$(dirname "$0")"
dotnet build BusinessFile.slnx -nologo -clp:ErrorsOnly
[ "${1:-}" = test ] || exit 0
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
rm -f bin/TestResults*.xml
cd bin/Debug
# A run that libgdiplus ends by a native crash (seen once: a double free in GdipDeleteFont, after which Mono's crash
# reporter hung) or that outlasts 10 minutes is stopped and run once more; a failed test is not run again.
run() {
  local name=$1 r; shift
  for try in 1 2; do
    MONO_IOMAP=all xvfb-run -a timeout -k 10 600 mono "$runner" "$@" -noshadow -parallel none -xml "../TestResults-$name.xml" && r=0 || r=$?
    [ $r -lt 124 ] && break
    echo "The tests of $name ended by a signal or the time limit (exit $r)"
  done
  [ $r -eq 0 ] || rc=1
}
rc=0; rest=()
for d in ../../tests/*/; do
  d=$(basename "$d"); case $d in obj|bin|Tests.VB) continue;; esac
  run "$d" Tests.dll -namespace "Tests.$d"; rest+=(-nonamespace "Tests.$d")
done
run Altri Tests.dll "${rest[@]}"
run VB Tests.VB.dll
exit $rc
