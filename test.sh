#!/usr/bin/env bash
# Builds everything and runs every test: the jobs' tests use the stand-ins (socat, the pty shim preloaded)
# and open forms under xvfb-run. Prints "N passed, N failed" at the end.
set -u
cd "$(dirname "$0")"
mkdir -p stubs/bin
gcc -shared -fPIC -o stubs/bin/libptyshim.so stubs/ptyshim.c -ldl || exit 1
scratch=$(mktemp -d)
export XDG_DATA_HOME=$scratch MONO_REGISTRY_PATH=$scratch/registry MONO_IOMAP=all
LD_PRELOAD=$PWD/stubs/bin/libptyshim.so xvfb-run -a dotnet test HGM9X00.slnx 2>&1 | tee "$scratch/out.txt"
rc=${PIPESTATUS[0]}
passed=$(grep -oE 'Passed: +[0-9]+' "$scratch/out.txt" | grep -oE '[0-9]+' | paste -sd+ | bc)
failed=$(grep -oE 'Failed: +[0-9]+' "$scratch/out.txt" | grep -oE '[0-9]+' | paste -sd+ | bc)
echo "${passed:-0} passed, ${failed:-0} failed"
rm -rf "$scratch"
exit $rc
