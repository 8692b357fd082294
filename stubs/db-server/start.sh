#!/usr/bin/env bash
# Stand-in for the database server db-server.example:3307 that Form1.GdbConnString names: installs
# if needed and starts a local MariaDB on 127.0.0.1:3307, maps db-server.example to 127.0.0.1,
# and creates the database mqqtmysql with src/Database/devicestate.sql and the user app_user.
# Running it again does no harm.
set -euo pipefail
root=$(cd "$(dirname "$0")/../.." && pwd)
if ! command -v mariadbd >/dev/null; then
  apt-get update -q && DEBIAN_FRONTEND=noninteractive apt-get install -y -q mariadb-server
fi
grep -q ' db-server.example$' /etc/hosts || echo '127.0.0.1 db-server.example' >> /etc/hosts
conf=/etc/mysql/mariadb.conf.d/99-db-server-stand-in.cnf
if [ ! -f "$conf" ] || ! mariadb-admin ping >/dev/null 2>&1; then
  printf '[mysqld]\nport = 3307\nbind-address = 127.0.0.1\n' > "$conf"
  service mariadb restart
fi
mariadb -u root < "$root/src/Database/devicestate.sql"
mariadb -u root <<'SQL'
CREATE USER IF NOT EXISTS 'app_user'@'%' IDENTIFIED BY 'YOUR_PASSWORD';
CREATE USER IF NOT EXISTS 'app_user'@'localhost' IDENTIFIED BY 'YOUR_PASSWORD';
GRANT ALL ON `mqqtmysql`.* TO 'app_user'@'%';
GRANT ALL ON `mqqtmysql`.* TO 'app_user'@'localhost';
SQL
