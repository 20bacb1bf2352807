#!/usr/bin/env bash
# 代役（スタブ）：Windows の Alt+PrintScreen の代わり。Mono のクリップボードは画像を運ばないため、
# 動いている MT2517 の画面を xdotool と ImageMagick の import で撮り、プログラムの実行フォルダ
# （既定は src/bin/Release/net48）に ScreenImage.bmp として書く。F5・F6・F7 の前に実行する。
set -euo pipefail
dir=${1:-$(dirname "$0")/../src/bin/Release/net48}
win=$(xdotool search --name '^MT2517' | head -n 1)
import -window "$win" "BMP3:$dir/ScreenImage.bmp"
echo "$dir/ScreenImage.bmp"
