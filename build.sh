#!/bin/bash
# Builds the program, the Windows API stand-ins and the browser stand-ins into build/, then runs
# the tests under Xvfb. Usage: bash build.sh
set -e
cd "$(dirname "$0")"
OUT="$PWD/build"

dotnet build src/solleVo.vbproj -nologo -v q -c Release -o "$OUT"
dotnet build tests/solleVo.Tests.vbproj -nologo -v q -c Release -o "$OUT/tests"
for dir in "$OUT" "$OUT/tests"; do
    [ -f stubs/win32/Makefile ] && make -s -C stubs/win32 OUT="$dir"
done
[ -f stubs/browser/build.sh ] && bash stubs/browser/build.sh "$OUT/browsers"

# The runner is copied beside the tests, so that Application.StartupPath (where setting.ini
# lives) is build/tests.
cp "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/* "$OUT/tests/"
# The tests get a HOME of their own: Mono's file dialogs keep their last folder in ~/.mono and,
# when that folder is gone, stop at a message that ~/Desktop does not exist.
rm -rf "$OUT/tests/home"
mkdir -p "$OUT/tests/home/Desktop"
cd "$OUT/tests"
HOME="$OUT/tests/home" MONO_IOMAP=all xvfb-run -a mono xunit.console.exe solleVo.Tests.dll -parallel none -noshadow
