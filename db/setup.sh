#!/usr/bin/env bash
# Starts the database that stands in for the Oracle server: MariaDB in ORACLE mode with its own
# data directory, the databases DBIBS, KAIBS, GEIBS and SDS (the document archive's schema),
# their users (the code names schemas by user: DBIBS.GLADRES), the SQL front (stubs/SqlFront)
# that rewrites the Oracle forms MariaDB rejects, the ODBC DSNs DBIBS, KAIBS and GEIBS ("MariaDB
# Unicode" driver, through the front), the schema (db/schema/*.sql, in name order) and the sample
# login XML (db/out/LOGIN.XML, KA_HOME = db/ka_home of this checkout; @KA_HOME@ in either is filled in).
# Safe to run again: a running server is reused, the front restarted, the schema loaded anew.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
data=${IBS_DB_DATA:-/var/lib/ibs-db}
port=${IBS_DB_PORT:-3306}
front=${IBS_FRONT_PORT:-3307}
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
sql -e "CREATE DATABASE IF NOT EXISTS DBIBS; CREATE DATABASE IF NOT EXISTS KAIBS; CREATE DATABASE IF NOT EXISTS GEIBS; CREATE DATABASE IF NOT EXISTS SDS;"
for u in $user DBIBS KAIBS GEIBS; do
  sql -e "CREATE USER IF NOT EXISTS '$u'@'%' IDENTIFIED BY '$pwd'; CREATE USER IF NOT EXISTS '$u'@'localhost' IDENTIFIED BY '$pwd';
    GRANT ALL ON *.* TO '$u'@'%'; GRANT ALL ON *.* TO '$u'@'localhost';"
done
sql -e "FLUSH PRIVILEGES;"
for f in "$here"/schema/*.sql; do
  [ -e "$f" ] || continue
  sed "s#@KA_HOME@#$here/ka_home#g" "$f" | sql
done

# The SQL front, restarted so that it runs the checkout's code.
pid=$(cat "$data/front.pid" 2>/dev/null || true)
if [ -n "$pid" ] && grep -q sqlfront "/proc/$pid/cmdline" 2>/dev/null; then kill "$pid"; sleep 0.5; fi
nohup setsid python3 "$here/../stubs/SqlFront/sqlfront.py" "$front" "$port" </dev/null >"$data/front.log" 2>&1 &
echo $! > "$data/front.pid"
for _ in $(seq 20); do (exec 3<>"/dev/tcp/127.0.0.1/$front") 2>/dev/null && break; sleep 0.5; done

# ODBC: one DSN per DSN of the login XML, through the front (in $ODBCINI where that is set);
# OPTION=2 counts the rows an UPDATE matches, as Oracle does, not only those it changed.
ini=${ODBCINI:-/etc/odbc.ini}
touch "$ini"
awk '/^\[/{skip = ($0 ~ /^\[(DBIBS|KAIBS|GEIBS)\]/)} !skip' "$ini" > "$ini.new"
for dsn in DBIBS KAIBS GEIBS; do
  printf '[%s]\nDriver=MariaDB Unicode\nSERVER=127.0.0.1\nPORT=%s\nDATABASE=%s\nUSER=%s\nPASSWORD=%s\nOPTION=2\n\n' \
    "$dsn" "$front" "$dsn" "$user" "$pwd" >> "$ini.new"
done
mv "$ini.new" "$ini"

# The sample login XML, pointing at this checkout.
mkdir -p "$here/ka_home/TMP" "$here/out"
sed "s#@KA_HOME@#$here/ka_home#" "$here/LOGIN.XML" > "$here/out/LOGIN.XML"
echo "database ready on 127.0.0.1:$port; login XML: $here/out/LOGIN.XML"
