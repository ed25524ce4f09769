#!/usr/bin/env bash
# Builds both parts, the stand-ins in stubs/ and the tests, then runs the tests under Mono.
# Run it under Xvfb: xvfb-run -a bash test.sh
set -euo pipefail
cd "$(dirname "$0")"
gcc -shared -fPIC -o stubs/user32/libuser32.so stubs/user32/user32.c
for project in $(cat projects.txt); do
  dotnet build -nologo -v q "$project"
done
work=$(mktemp -d)
mkdir -p "$work/windir/Temp" "$work/home"
export MONO_IOMAP=all LD_LIBRARY_PATH="$PWD/stubs/user32" Temp="$work" windir="$work/windir" ALLUSERSPROFILE="$work" HOME="$work/home"
status=0
for runner in */tests/bin/Debug/net48/*.Tests.exe; do
  mono "$runner" | tee -a "$work/results" || status=1
done
awk '/^[0-9]+ passed, [0-9]+ failed$/ {p += $1; f += $3} END {print "total: " p " passed, " f " failed"}' "$work/results"
exit $status
