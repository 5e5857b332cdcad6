#!/usr/bin/env bash
# Starts the database that stands in for the Oracle server: MariaDB in ORACLE mode with its own
# data directory, the databases DBIBS, KAIBS and GEIBS, the user of the login XML, the ODBC DSNs
# DBIBS and KAIBS ("MariaDB Unicode" driver), the schema (db/schema/*.sql, in name order) and the
# sample login XML (db/out/LOGIN.XML, KA_HOME = db/ka_home of this checkout).
# Safe to run again: a running server is reused, the schema is loaded anew.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
data=${IBS_DB_DATA:-/var/lib/ibs-db}
port=${IBS_DB_PORT:-3306}
sock=$data/mysqld.sock
user=IBS
pwd=ibs

if ! mariadb --socket="$sock" -uroot -e 'select 1' >/dev/null 2>&1; then
  if [ ! -d "$data/mysql" ]; then
    mkdir -p "$data"
    mariadb-install-db --defaults-file="$here/my.cnf" --datadir="$data" --user=root --auth-root-authentication-method=socket >/dev/null
  fi
  (mariadbd --defaults-file="$here/my.cnf" --datadir="$data" --socket="$sock" --port="$port" \
     --pid-file="$data/mysqld.pid" --log-error="$data/error.log" --user=root >/dev/null 2>&1 &)
  for _ in $(seq 60); do
    mariadb --socket="$sock" -uroot -e 'select 1' >/dev/null 2>&1 && break
    sleep 1
  done
fi
sql() { mariadb --socket="$sock" -uroot "$@"; }
sql -e "CREATE DATABASE IF NOT EXISTS DBIBS; CREATE DATABASE IF NOT EXISTS KAIBS; CREATE DATABASE IF NOT EXISTS GEIBS;
  CREATE USER IF NOT EXISTS '$user'@'%' IDENTIFIED BY '$pwd'; CREATE USER IF NOT EXISTS '$user'@'localhost' IDENTIFIED BY '$pwd';
  GRANT ALL ON *.* TO '$user'@'%'; GRANT ALL ON *.* TO '$user'@'localhost'; FLUSH PRIVILEGES;"
for f in "$here"/schema/*.sql; do
  [ -e "$f" ] || continue
  sql < "$f"
done

# ODBC: one DSN per DSN of the login XML.
for dsn in DBIBS KAIBS GEIBS; do
  if ! grep -q "^\[$dsn\]" /etc/odbc.ini 2>/dev/null; then
    printf '[%s]\nDriver=MariaDB Unicode\nSERVER=127.0.0.1\nPORT=%s\nDATABASE=%s\nUSER=%s\nPASSWORD=%s\n\n' \
      "$dsn" "$port" "$dsn" "$user" "$pwd" >> /etc/odbc.ini
  fi
done

# The sample login XML, pointing at this checkout.
mkdir -p "$here/ka_home/TMP" "$here/out"
sed "s#@KA_HOME@#$here/ka_home#" "$here/LOGIN.XML" > "$here/out/LOGIN.XML"
echo "database ready on 127.0.0.1:$port; login XML: $here/out/LOGIN.XML"
