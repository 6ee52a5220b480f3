#!/usr/bin/env bash
# Compila tudo e roda os testes (xunit sob Mono e Xvfb, contra o MariaDB de .ci/ambiente.sh).
set -e
cd "$(dirname "$0")"
bash .ci/instalar.sh
dotnet build tests/Tests.vbproj -nologo -v q
# Os testes usam um MariaDB só deles (outra pasta e porta), sem tocar nos dados de ./iniciar.sh.
export LAUNCHER_DB_DIR=/tmp/launcher-testes-mariadb LAUNCHER_DB_PORT=3307
rm -f tests/bin/Debug/mysql.cfg
source .ci/ambiente.sh "$PWD/tests/bin/Debug"
cd tests/bin/Debug
export MONO_IOMAP=all
xvfb-run -a -s "-screen 0 1366x768x24" mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" Tests.exe -parallel none -noshadow
