#!/usr/bin/env bash
# 代役（スタブ）：プリンターの代わり。Debian の cups と printer-driver-cups-pdf を入れ、cupsd が
# 動いていなければ起動し、cups-pdf のキュー PDF を既定のプリンターにする。F6 即印字の結果は
# $HOME/PDF に PDF として残る。
set -euo pipefail
SUDO=$([ "$(id -u)" = 0 ] || echo sudo)
dpkg -s cups printer-driver-cups-pdf >/dev/null 2>&1 ||
  $SUDO env DEBIAN_FRONTEND=noninteractive apt-get install -y -qq cups printer-driver-cups-pdf xdotool imagemagick >/dev/null
pgrep -x cupsd >/dev/null || $SUDO cupsd
sleep 1
lpstat -p PDF >/dev/null 2>&1 || $SUDO lpadmin -p PDF -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd -E
$SUDO lpadmin -d PDF
lpstat -d
