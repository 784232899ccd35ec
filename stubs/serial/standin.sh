#!/usr/bin/env bash
# Runs a serial device stand-in on a socat pty pair, in the foreground (add & to keep the shell).
# The pty's program side is linked at DEVICE, a /dev/ttyUSBn name that SerialPort.GetPortNames
# lists; COMMAND runs with the other side as its stdin/stdout. Programs that open DEVICE under
# Mono run with stubs/serial/ptyshim.so preloaded (LD_PRELOAD).
# usage: stubs/serial/standin.sh DEVICE COMMAND [ARGS...]
set -euo pipefail
dev=$1; shift
rm -f "$dev"
exec socat PTY,link="$dev",raw,echo=0 EXEC:"$*"
