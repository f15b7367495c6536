#!/usr/bin/env bash
# Installs and starts what the tests need, then builds and runs them under Xvfb. A window
# manager (openbox) runs beside the form, as on a desktop: Mono's SendKeys, with which Enter
# moves to the next field, types into the window the window manager made active.
set -euo pipefail
cd "$(dirname "$0")/.."
bash scripts/services.sh
export MONO_IOMAP=all
xvfb-run -a sh -c 'openbox >/dev/null 2>&1 & dotnet test tests'
