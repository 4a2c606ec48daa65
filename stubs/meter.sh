#!/usr/bin/env bash
# Starts the stand-in meter (stubs/Meter.vb, built by `dotnet build stubs`) behind a
# pseudo-terminal linked at /dev/ttyUSB<N>, where Mono's SerialPort lists and opens it.
# Usage: meter.sh [N] [MODEL] [POWER_DBM] [MEMORY_FILE]
dir=$(cd "$(dirname "$0")" && pwd)
exec socat pty,raw,echo=0,link=/dev/ttyUSB${1:-0} \
  EXEC:"mono $dir/bin/Debug/net48/Meter.exe ${2:-PM215E} ${3:--12.30} ${4:-$dir/memory.txt}"
