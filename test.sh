#!/usr/bin/env bash
# Builds everything (stand-ins and the pty shim included) and runs every test project of
# Suite.slnx under Mono, one project at a time, with the pty shim preloaded. The tests start the
# serial stand-ins they use; the FTP and POP3 servers must be running (servers/start.sh). The
# WinForms tests need a display: without one, the run goes through xvfb-run.
set -euo pipefail
cd "$(dirname "$0")"
gcc -shared -fPIC -O2 -o stubs/serial/ptyshim.so stubs/serial/ptyshim.c -ldl
export LD_PRELOAD=$PWD/stubs/serial/ptyshim.so MONO_IOMAP=all
run=()
if [ -z "${DISPLAY:-}" ]; then run=(xvfb-run -a); fi
dotnet build Suite.slnx
# -m:1: one test project at a time, since discovery opens every serial port, stand-ins' included.
"${run[@]}" dotnet test Suite.slnx --no-build -m:1 "$@"
