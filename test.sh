#!/usr/bin/env bash
# Builds everything (stand-ins included) and runs every test project of Suite.slnx under Mono.
# The WinForms tests need a display: without one, the run goes through xvfb-run.
set -euo pipefail
cd "$(dirname "$0")"
run=()
if [ -z "${DISPLAY:-}" ]; then run=(xvfb-run -a); fi
"${run[@]}" dotnet test Suite.slnx "$@"
