#!/usr/bin/env bash
# Starts a program from bin/ under Mono (and Xvfb where no display is set):
#   ./start.sh            the ACT! stand-in, which loads every plug-in in bin/
#   ./start.sh NAME       a program of the project, e.g. ./start.sh Gallanex.Common.RestartACT.v12
set -euo pipefail
cd "$(dirname "$0")/bin"
export MONO_IOMAP=all
exe="${1:-ActHost}.exe"
if [ -z "${DISPLAY:-}" ]; then exec xvfb-run -a mono "$exe" "${@:2}"; else exec mono "$exe" "${@:2}"; fi
