#!/usr/bin/env bash
# Builds everything and runs the tests under Mono with a virtual display, with the SFTP stand-in up.
set -euo pipefail
cd "$(dirname "$0")"
stubs/sftp/start.sh 2222
export MONO_IOMAP=all
xvfb-run -a dotnet test IxreLio.slnx
