#!/usr/bin/env bash
# Builds everything and runs every test under Mono on a virtual display, against the database stand-in.
set -uo pipefail
cd "$(dirname "$0")/.."
bash stubs/db.sh || exit 1
dotnet build SK0550.sln -v q -nologo || exit 1
out=tests/bin/Debug/net48
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" \
  mono "$out/xunit.console.exe" "$out/SK0550.Tests.dll" -noappdomain -parallel none -xml "$out/results.xml" "$@"
rc=$?
[ -f "$out/results.xml" ] || exit 1
passed=$(grep -o '<assembly [^>]*' "$out/results.xml" | grep -o ' passed="[0-9]*"' | grep -o '[0-9]*')
failed=$(grep -o '<assembly [^>]*' "$out/results.xml" | grep -o ' failed="[0-9]*"' | grep -o '[0-9]*')
echo "${passed:-0} passed, ${failed:-0} failed"
[ "${passed:-0}" -gt 0 ] || exit 1
exit $rc
