#!/bin/bash
# Starts GRC_CONTROL with the GSM module stand-in (stubs/GsmModule) behind a serial link:
# builds what is missing, the preload library (stubs/ptyioctl.c), the link made by socat,
# then the program, under xvfb-run where there is no display.
set -e
cd "$(dirname "$0")"
port="${GSM_PORT:-/tmp/ttyGSM}"
folder="${GSM_MODULE_FOLDER:-$PWD/stubs/bin/module}"
dotnet build src -nologo -v q
dotnet build stubs/GsmModule -nologo -v q
mkdir -p stubs/bin "$folder"
gcc -shared -fPIC -O2 -o stubs/bin/ptyioctl.so stubs/ptyioctl.c -ldl
socat PTY,link="$port",raw,echo=0 EXEC:"mono $PWD/stubs/GsmModule/bin/Debug/net48/GsmModule.exe $folder" &
trap "kill $!" EXIT
while [ ! -e "$port" ]; do sleep 0.1; done
echo "The module answers on $port: type it into the COM PORT box and press CONNECT."
export LD_PRELOAD="$PWD/stubs/bin/ptyioctl.so"
if [ -n "$DISPLAY" ]; then
    mono src/bin/Debug/net48/GRCCONTROL.exe
else
    xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" mono src/bin/Debug/net48/GRCCONTROL.exe
fi
