#!/usr/bin/env bash
# Builds IxreLio and starts it under Mono the way its host does: IxreLio.exe "<connection string>" <userId> <schoolId>.
# Usage: ./run.sh <userId> <schoolId> [connection string]
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src/IxreLio.vbproj -v q -nologo >/dev/null
bin=src/bin/Debug/net48
export MONO_IOMAP=all
if [ -z "${DISPLAY:-}" ]; then exec xvfb-run -a -s "-screen 0 1280x1024x24" mono "$bin/IxreLio.exe" "${3:-}" "${1:-}" "${2:-}"; fi
exec mono "$bin/IxreLio.exe" "${3:-}" "${1:-}" "${2:-}"
