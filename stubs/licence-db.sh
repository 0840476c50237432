#!/bin/bash
# Stand-in for the licence server: this machine's MariaDB with the schema src/fmmtrial.sql and no
# registration number in it, so it refuses every key. Starts MariaDB where it is not answering on
# localhost port 3306, loads the schema and creates the user the program connects as.
set -e
cd "$(dirname "$0")/.."
if ! mysqladmin --protocol=tcp --host=localhost --port=3306 ping > /dev/null 2>&1; then
    mysqld_safe > /dev/null 2>&1 &
    until mysqladmin ping > /dev/null 2>&1; do sleep 1; done
fi
mysql < src/fmmtrial.sql
mysql -e "CREATE USER IF NOT EXISTS 'YOUR_DB_USER'@'localhost' IDENTIFIED BY 'YOUR_DB_PASSWORD';
GRANT SELECT, UPDATE ON fmmtrial.* TO 'YOUR_DB_USER'@'localhost';"
