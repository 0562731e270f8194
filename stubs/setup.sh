#!/usr/bin/env bash
# 代替環境の準備: Debian のパッケージを入れ、プリンターの代わりに CUPS-PDF のキュー "PDF" を作る
# (印刷された帳票は PDF として ${HOME}/PDF、root なら /root/PDF に出る)。root で実行する。
set -euo pipefail
export DEBIAN_FRONTEND=noninteractive
apt-get update -qq
apt-get install -y -qq mono-complete xvfb mariadb-server cups printer-driver-cups-pdf \
  fonts-ipafont-gothic poppler-utils >/dev/null
bash "$(dirname "$0")/cups-start.sh"
