#!/usr/bin/env bash
# テストの実行: xunit.console を MT2162.exe と同じフォルダから Xvfb の上で動かし、最後に件数を1行で出す。
set -uo pipefail
bin=$(cd "$(dirname "$0")" && pwd)/bin/Debug/net48
export MONO_IOMAP=all
out=$(mktemp)
xvfb-run -a -s "-screen 0 1280x1024x24" mono "$bin/xunit.console.exe" "$bin/MT2162.Tests.dll" -noshadow 2>&1 | tee "$out"
rc=${PIPESTATUS[0]}
read -r total failed < <(sed -n 's/.*Total: \([0-9]*\), Errors: [0-9]*, Failed: \([0-9]*\),.*/\1 \2/p' "$out" | tail -1)
echo "tests: $(( ${total:-0} - ${failed:-0} )) passed, ${failed:-0} failed"
exit "$rc"
