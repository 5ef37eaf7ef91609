#!/usr/bin/env bash
# Starts a program from bin/ under Mono (and Xvfb where no display is set):
#   ./start.sh            the ACT! stand-in, which loads every plug-in in bin/
#   ./start.sh NAME       a program of the project, e.g. ./start.sh Gallanex.Common.RestartACT.v12
# The registration service stand-in (always refuses) runs beside it on 127.0.0.1, where the
# web-service settings point, so that licence checks get their refusal.
set -euo pipefail
cd "${BUILD_ROOT:-$(dirname "$0")}/bin"
export MONO_IOMAP=all
# A program started by a Windows path (the add-ons start <host folder>\Plugins\X.exe) gets its application folder
# from Mono as the path up to its last '/', above bin/: it finds its assemblies in bin/ through MONO_PATH.
export MONO_PATH="$PWD${MONO_PATH:+:$MONO_PATH}"
mono RegistrationService.exe >/dev/null 2>&1 &
service=$!
trap 'kill $service 2>/dev/null || true' EXIT
exe="${1:-ActHost}.exe"
if [ -z "${DISPLAY:-}" ]; then xvfb-run -a mono "$exe" "${@:2}"; else mono "$exe" "${@:2}"; fi
