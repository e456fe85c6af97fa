#!/usr/bin/env bash
# Creates the database oesls and its user (as MariaDB's root, over the local socket), then
# loads db/schema.sql and db/seed.sql. Running it again resets the sample data.
set -euo pipefail
cd "$(dirname "$0")"
mysql -uroot <<'SQL'
CREATE DATABASE IF NOT EXISTS oesls CHARACTER SET utf8mb4;
CREATE USER IF NOT EXISTS 'oesls'@'localhost' IDENTIFIED BY 'oesls';
GRANT ALL PRIVILEGES ON oesls.* TO 'oesls'@'localhost';
SQL
cat schema.sql seed.sql | mysql -uroot oesls
