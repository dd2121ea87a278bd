#!/bin/sh
# Starts the stand-in report server (stubs/ReportServer) and RSToolKit under Mono, on Xvfb where there is no display.
cd "$(dirname "$0")"
mono stubs/ReportServer/bin/Debug/net48/ReportServerHost.exe "${RS_PREFIX:-http://127.0.0.1:8080/}" &
SERVER=$!
trap 'kill $SERVER' EXIT
export MONO_IOMAP=all
if [ -z "$DISPLAY" ]; then set -- xvfb-run -a -s "-screen 0 1280x1024x24"; fi
"$@" mono src/bin/Debug/net48/RSToolKit.exe
