#!/usr/bin/env bash
# Starts the example host, which opens the voucher form, on this machine: under Xvfb with a
# window manager where there is no desktop (DISPLAY unset), on the desktop otherwise.
set -euo pipefail
cd "$(dirname "$0")/.."
bash scripts/services.sh
dotnet build example -v q -nologo
export MONO_IOMAP=all
if [ -n "${DISPLAY:-}" ]; then
  mono example/bin/Debug/net48/VoucherHost.exe
else
  # View Document opens the document's address with xdg-open, which, with no desktop, runs
  # x-www-browser: Debian's dillo is one.
  dpkg -s dillo >/dev/null 2>&1 || { apt-get update -q; DEBIAN_FRONTEND=noninteractive apt-get install -y -q dillo; }
  xvfb-run -a -s "-screen 0 1280x800x24" sh -c 'openbox >/dev/null 2>&1 & mono example/bin/Debug/net48/VoucherHost.exe'
fi
