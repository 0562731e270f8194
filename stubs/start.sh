#!/usr/bin/env bash
# MT2162 を代替環境で起動する: MariaDB (見本データ入り)、CUPS-PDF のプリンター、画面がなければ Xvfb。
# 引数はそのまま MT2162.exe へ (例: 3 で 月次)。
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
bash "$root/stubs/db-start.sh"
bash "$root/stubs/cups-start.sh"
export MONO_IOMAP=all
exe="$root/src/bin/Debug/net48/MT2162.exe"
if [ -n "${DISPLAY:-}" ]; then
  exec mono "$exe" "$@"
else
  exec xvfb-run -a -s "-screen 0 1280x1024x24" mono "$exe" "$@"
fi
