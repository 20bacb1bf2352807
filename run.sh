#!/usr/bin/env bash
# MT2517 リアル店舗別売上状況
#   ./run.sh        足りないパッケージを入れ、PostgreSQL・プリンターの代役・データベースを用意し、ビルドして起動する
#   ./run.sh test   同じ準備の後、テストをビルドして実行する（画面が要るので Xvfb の下で）
set -euo pipefail
cd "$(dirname "$0")"
SUDO=$([ "$(id -u)" = 0 ] || echo sudo)

PKGS="mono-runtime mono-devel libmono-system-windows-forms4.0-cil libmono-system-data4.0-cil
      libmono-i18n4.0-all xvfb xauth postgresql fonts-ipafont-gothic libcups2"
missing=$(for p in $PKGS; do dpkg -s "$p" >/dev/null 2>&1 || echo "$p"; done)
if [ -n "$missing" ]; then
  $SUDO apt-get update -qq
  $SUDO env DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $missing >/dev/null
fi

# PostgreSQL：127.0.0.1:5432 で動いていなければ一時フォルダにクラスタを作って起動する
export PGHOST=127.0.0.1 PGPORT=5432 PGUSER=postgres
if ! pg_isready -q; then
  bin=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -n 1)
  data=${TMPDIR:-/tmp}/mt2517-pgdata
  as_pg() { if [ "$(id -u)" = 0 ]; then su postgres -s /bin/sh -c "$1"; else $SUDO -u postgres sh -c "$1"; fi; }
  if [ ! -s "$data/PG_VERSION" ]; then
    $SUDO mkdir -p "$data" && $SUDO chown postgres "$data"
    as_pg "$bin/initdb -D $data -U postgres --auth=trust -E UTF8 --locale=C.UTF-8" >/dev/null
  fi
  as_pg "$bin/pg_ctl -D $data -l $data/server.log -o '-k $data -h 127.0.0.1 -p 5432' -w start" >/dev/null
fi

# プリンターの代役（stubs/printer.sh：cups-pdf のキュー PDF）を既定のプリンターにする。F5・F6 に要る
stubs/printer.sh >/dev/null

# MONO_WINFORMS_XIM_STYLE=disabled：Mono の X 入力メソッドを使わない（F5～F7 の SendKeys 中のキー入力で Mono が落ちるため）
export MONO_IOMAP=all FONTCONFIG_FILE=$PWD/src/fonts.conf MONO_WINFORMS_XIM_STYLE=disabled
if [ "${1:-}" = test ]; then
  dotnet build tests/MT2517.Tests.vbproj -c Release -v q -nologo
  cd tests/bin/Release/net48
  exec mono MT2517.Tests.exe
fi

if [ -z "$(psql -d postgres -tAc "SELECT 1 FROM pg_database WHERE datname = 'mt2517'")" ]; then
  createdb mt2517
  psql -q -d mt2517 -v ON_ERROR_STOP=1 -f src/sql/mt2517.sql
fi
dotnet build src/MT2517.vbproj -c Release -v q -nologo
cd src/bin/Release/net48
exec mono MT2517.exe
