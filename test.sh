#!/usr/bin/env bash
# Builds everything and runs the tests under Mono with a virtual display.
set -euo pipefail
cd "$(dirname "$0")"
xvfb-run -a dotnet test IxreLio.slnx
