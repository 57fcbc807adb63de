#!/usr/bin/env bash
# Creates the databases merchantu and merchantdao anew and loads db/*.sql into them in name order.
# Usage: db/load.sh [database]   (default merchantu; a test may load into an empty database of its own)
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
db=${1:-merchantu}
mysql -uroot <<SQL
SET GLOBAL sql_mode = 'NO_ENGINE_SUBSTITUTION';
DROP DATABASE IF EXISTS \`$db\`; CREATE DATABASE \`$db\` CHARACTER SET utf8mb4;
DROP DATABASE IF EXISTS merchantdao; CREATE DATABASE merchantdao CHARACTER SET utf8mb4;
CREATE USER IF NOT EXISTS 'merchant'@'127.0.0.1' IDENTIFIED BY 'merchant';
CREATE USER IF NOT EXISTS 'merchant'@'localhost' IDENTIFIED BY 'merchant';
GRANT ALL PRIVILEGES ON *.* TO 'merchant'@'127.0.0.1' WITH GRANT OPTION;
GRANT ALL PRIVILEGES ON *.* TO 'merchant'@'localhost' WITH GRANT OPTION;
FLUSH PRIVILEGES;
SQL
for f in "$here"/*.sql; do
  [ -e "$f" ] || continue
  mysql -uroot "$db" < "$f"
done
