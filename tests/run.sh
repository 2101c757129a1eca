#!/bin/bash
# Builds the program, the stand-ins and the tests, runs the tests under Mono (in Xvfb when no
# display is set) and ends with the line "N passed, N failed".
set -e
cd "$(dirname "$0")"
dotnet build ImportDescriptifWord.Tests.vbproj -c Release -nologo -v q -p:HELPER= -o bin/run
cd bin/run
export MONO_IOMAP=all
# The runner sits beside the tests, so that the program's Application.StartupPath is this folder.
cp -n "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net472/* .
# A fresh HOME of its own: Mono's remembered dialog folder and settings store in ~/.mono neither reach nor change the tests.
rm -rf home && mkdir home && export HOME="$PWD/home"
cmd=(mono xunit.console.exe ImportDescriptifWord.Tests.dll -parallel none -noshadow -xml results.xml "$@")
set +e
if [ -z "$DISPLAY" ]; then xvfb-run -a -s "-screen 0 1280x1024x24" "${cmd[@]}"; else "${cmd[@]}"; fi
rc=$?
set -e
passed=$(grep -o '<assembly [^>]*' results.xml | grep -o ' passed="[0-9]*"' | grep -o '[0-9]*')
failed=$(grep -o '<assembly [^>]*' results.xml | grep -o ' failed="[0-9]*"' | grep -o '[0-9]*')
echo "${passed:-0} passed, ${failed:-0} failed"
[ "$rc" = 0 ] && [ "${failed:-1}" = 0 ]
