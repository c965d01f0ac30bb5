#!/usr/bin/env bash
# Starts the stand-ins and the program pointed at them through its settings:
#   socat (a linked pty pair), the controller stand-in on one end, the cloud server stand-in on
#   127.0.0.1:$CLOUD_PORT, and the program with its serial port on the other end (mono's pty shim preloaded).
# Settings from the environment: MODEL (controller and program model, default HGM6120TD), LANG_CODE (0 simplified
# Chinese, 1 English, 2 traditional Chinese), COM_STYLE (4: through the cloud server), CLOUD_PORT (8880).
# Build first (README). Where there is no display: xvfb-run -a stubs/start.sh
set -eu
here=$(cd "$(dirname "$0")" && pwd)
top=$(dirname "$here")
run=$here/run
rm -rf "$run" && mkdir -p "$run/data"
model=${MODEL:-HGM6120TD}
port=${CLOUD_PORT:-8880}
gcc -shared -fPIC -o "$run/libptyshim.so" "$here/ptyshim.c" -ldl
socat pty,raw,echo=0,link="$run/ttyProgram" pty,raw,echo=0,link="$run/ttyController" &
pids=$!
trap 'kill $pids 2>/dev/null' EXIT
for _ in $(seq 50); do [ -e "$run/ttyController" ] && break; sleep 0.1; done
mono "$here/bin/Debug/net48/Stubs.exe" --pty "$run/ttyController" --http "$port" --model "$model" --id 1 &
pids="$pids $!"
cp -r "$top/HGM9X00/bin/Debug/net48" "$run/app"
set_setting() { sed -i "s#key=\"$1\" value=\"[^\"]*\"#key=\"$1\" value=\"$2\"#" "$run/app/HGM9X00.exe.config"; }
set_setting Model "$model"
set_setting Language "${LANG_CODE:-0}"
set_setting PortName "$run/ttyProgram"
set_setting ComStyle "${COM_STYLE:-0}"
set_setting CloudPort "$port"
cd "$run/app"
LD_PRELOAD="$run/libptyshim.so" MONO_IOMAP=all XDG_DATA_HOME="$run/data" HOME="$run/data" mono HGM9X00.exe
