#!/usr/bin/env bash
# Starts a program from bin/ under Mono (and Xvfb where no display is set):
#   ./start.sh            the ACT! stand-in, which loads every plug-in in bin/
#   ./start.sh NAME       a program of the project, e.g. ./start.sh Gallanex.Common.RestartACT.v12
# The registration service stand-in (always refuses) runs beside it on 127.0.0.1, where the
# web-service settings point, so that licence checks get their refusal.
set -euo pipefail
cd "${BUILD_ROOT:-$(dirname "$0")}/bin"
export MONO_IOMAP=all
mono RegistrationService.exe >/dev/null 2>&1 &
service=$!
trap 'kill $service 2>/dev/null || true' EXIT
exe="${1:-ActHost}.exe"
if [ -z "${DISPLAY:-}" ]; then xvfb-run -a mono "$exe" "${@:2}"; else mono "$exe" "${@:2}"; fi
