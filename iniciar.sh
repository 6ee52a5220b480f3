#!/usr/bin/env bash
# Compila e inicia o Launcher com tudo o que ele precisa: MariaDB em 127.0.0.1 com o banco `nss`,
# o driver ODBC registrado, o mysql.cfg apontando para esta máquina e uma tela (a do usuário, senão Xvfb).
set -e
cd "$(dirname "$0")"
bash .ci/instalar.sh
dotnet build src/Launcher.vbproj -nologo -v q
source .ci/ambiente.sh "$PWD/src/bin/Debug"
cd src/bin/Debug
export MONO_IOMAP=all
if [ -n "${DISPLAY:-}" ]; then
  exec mono Launcher.exe
else
  exec xvfb-run -a -s "-screen 0 1920x1080x24" mono Launcher.exe
fi
