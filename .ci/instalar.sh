#!/usr/bin/env bash
# Instala, com apt-get, o que a compilação, os testes e o programa precisam nesta máquina (Debian).
set -e
precisa=0
for comando in dotnet mono mariadbd xvfb-run xdotool gcc python3; do
  command -v "$comando" >/dev/null 2>&1 || precisa=1
done
[ -f /usr/lib/x86_64-linux-gnu/odbc/libmaodbc.so ] || [ -n "$(find /usr/lib -name libmaodbc.so 2>/dev/null | head -1)" ] || precisa=1
if [ "$precisa" = 1 ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-devel libmono-system-windows-forms4.0-cil \
    libmono-system-data4.0-cil xvfb xauth xdotool mariadb-server mariadb-client odbc-mariadb unixodbc gcc python3 >/dev/null
fi
command -v dotnet >/dev/null 2>&1 || { echo "O dotnet SDK é necessário para compilar."; exit 1; }
