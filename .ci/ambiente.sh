#!/usr/bin/env bash
# Prepara o que o Launcher precisa nesta máquina: MariaDB em 127.0.0.1 com o banco `nss`,
# o driver ODBC registrado com o nome que o código usa, e o mysql.cfg da pasta do programa.
# Uso: source .ci/ambiente.sh PASTA_DO_PROGRAMA
set -e
RAIZ="$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)"
DADOS="${LAUNCHER_DB_DIR:-/tmp/launcher-mariadb}"
PORTA="${LAUNCHER_DB_PORT:-3306}"

if ! grep -q "^\[MySQL ODBC 3.51 Driver\]" /etc/odbcinst.ini 2>/dev/null; then
  printf '\n[MySQL ODBC 3.51 Driver]\nDescription=MariaDB Connector/ODBC\nDriver=libmaodbc.so\n' >> /etc/odbcinst.ini
fi

if ! mariadb-admin --protocol=tcp -h 127.0.0.1 -P "$PORTA" -u root ping >/dev/null 2>&1; then
  if [ ! -d "$DADOS/mysql" ]; then
    mkdir -p "$DADOS"
    mariadb-install-db --user=root --datadir="$DADOS" --auth-root-authentication-method=normal >/dev/null
  fi
  (mariadbd --user=root --datadir="$DADOS" --socket="$DADOS/mysql.sock" --port="$PORTA" \
      --bind-address=127.0.0.1 >"$DADOS/mariadbd.log" 2>&1 &)
  for _ in $(seq 60); do
    mariadb-admin --protocol=tcp -h 127.0.0.1 -P "$PORTA" -u root ping >/dev/null 2>&1 && break
    sleep 1
  done
fi
mariadb --protocol=tcp -h 127.0.0.1 -P "$PORTA" -u root < "$RAIZ/db/nss.sql"

if [ -n "${1:-}" ] && [ ! -f "$1/mysql.cfg" ]; then
  printf 'host=127.0.0.1\nporta=%s\nbanco=nss\nusuario=root\nsenha=\n' "$PORTA" > "$1/mysql.cfg"
fi
set +e
