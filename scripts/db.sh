#!/bin/bash
# ALDERIX data: starts a MariaDB server (data dir /tmp/alderix/mysql, 127.0.0.1:3306, run as root) with
# lower_case_table_names=1 and a non-strict sql_mode, makes the databases pcoin, wingift, vipcard, stgift
# (src/db/*.sql + src/db/seed.sql) and intranet, intranet2 (the SQL Server stand-in, stubs/mssql/*.sql),
# and registers the unixODBC DSNs PCOIN, WINGIFT, VIPCARD, STGIFT on the MariaDB ODBC driver, which is
# also registered as "MySQL ODBC 5.1 Driver". Every start begins from an empty data dir.
# Usage: scripts/db.sh [start|stop]
set -e
ROOT=$(cd "$(dirname "$0")/.." && pwd)
BASE=/tmp/alderix
DATA=$BASE/mysql
SOCK=$BASE/mysqld.sock
PIDF=$BASE/mysqld.pid
LOG=$BASE/mysqld.err
PORT=${ALDERIX_DB_PORT:-3306}

dbstop() {
    if [ -f "$PIDF" ]; then
        pid=$(cat "$PIDF")
        if kill -0 "$pid" 2>/dev/null; then
            kill "$pid"
            for i in $(seq 1 60); do kill -0 "$pid" 2>/dev/null || break; sleep 0.5; done
        fi
        rm -f "$PIDF"
    fi
}

register_odbc() {
    drv=$(dpkg -L odbc-mariadb | grep '/libmaodbc\.so$' | head -1)
    [ -n "$drv" ] || { echo "db.sh: libmaodbc.so not found (apt-get install odbc-mariadb)" >&2; exit 1; }
    t=$(mktemp)
    for name in "MariaDB Unicode" "MySQL ODBC 5.1 Driver"; do
        odbcinst -q -d -n "$name" >/dev/null 2>&1 && continue
        printf '[%s]\nDescription=MariaDB Connector/ODBC\nDriver=%s\nThreading=0\n' "$name" "$drv" > "$t"
        odbcinst -i -d -f "$t" >/dev/null
    done
    for dsn in PCOIN WINGIFT VIPCARD STGIFT; do
        db=$(echo "$dsn" | tr A-Z a-z)
        odbcinst -u -s -l -n "$dsn" >/dev/null 2>&1 || true
        printf '[%s]\nDriver=MariaDB Unicode\nSERVER=127.0.0.1\nPORT=%s\nDATABASE=%s\nUSER=alderix\nPASSWORD=alderix\nCHARSET=utf8mb4\n' \
            "$dsn" "$PORT" "$db" > "$t"
        odbcinst -i -s -l -f "$t" >/dev/null
    done
    rm -f "$t"
}

dbstart() {
    dbstop
    mkdir -p "$BASE/pic"
    rm -rf "$DATA"
    if (exec 3<>"/dev/tcp/127.0.0.1/$PORT") 2>/dev/null; then
        echo "db.sh: port $PORT is busy (set ALDERIX_DB_PORT)" >&2; exit 1
    fi
    mariadb-install-db --no-defaults --datadir="$DATA" --user=root --auth-root-authentication-method=socket \
        --skip-test-db > "$BASE/mysql-install.log" 2>&1
    setsid mariadbd --no-defaults --user=root --datadir="$DATA" --socket="$SOCK" --port="$PORT" \
        --bind-address=127.0.0.1 --pid-file="$PIDF" --log-error="$LOG" --skip-name-resolve \
        --lower-case-table-names=1 --sql-mode=NO_ENGINE_SUBSTITUTION \
        --character-set-server=utf8mb3 --collation-server=utf8mb3_general_ci \
        </dev/null >/dev/null 2>&1 &
    for i in $(seq 1 60); do
        mariadb-admin --no-defaults -S "$SOCK" -u root ping >/dev/null 2>&1 && break
        sleep 0.5
    done
    mariadb-admin --no-defaults -S "$SOCK" -u root ping >/dev/null 2>&1 || { echo "db.sh: MariaDB did not start, see $LOG" >&2; exit 1; }
    m="mariadb --no-defaults -S $SOCK -u root"
    $m <<'EOF'
CREATE DATABASE pcoin DEFAULT CHARSET utf8mb3;
CREATE DATABASE wingift DEFAULT CHARSET utf8mb3;
CREATE DATABASE vipcard DEFAULT CHARSET utf8mb3;
CREATE DATABASE stgift DEFAULT CHARSET utf8mb3;
CREATE DATABASE intranet DEFAULT CHARSET utf8mb3;
CREATE DATABASE intranet2 DEFAULT CHARSET utf8mb3;
CREATE USER 'alderix'@'%' IDENTIFIED BY 'alderix';
GRANT ALL ON *.* TO 'alderix'@'%';
CREATE USER 'gift_user'@'%' IDENTIFIED BY 'YOUR_DB_PASSWORD';
GRANT ALL ON wingift.* TO 'gift_user'@'%';
GRANT ALL ON pcoin.* TO 'gift_user'@'%';
CREATE USER 'pcoinuser'@'%' IDENTIFIED BY 'YOUR_PASSWORD';
GRANT ALL ON pcoin.* TO 'pcoinuser'@'%';
CREATE USER 'mis'@'%' IDENTIFIED BY 'mis';
GRANT ALL ON intranet.* TO 'mis'@'%';
GRANT ALL ON intranet2.* TO 'mis'@'%';
EOF
    for db in pcoin wingift vipcard stgift; do $m "$db" < "$ROOT/src/db/$db.sql"; done
    for db in intranet intranet2; do $m "$db" < "$ROOT/stubs/mssql/$db.sql"; done
    $m < "$ROOT/src/db/seed.sql"
    register_odbc
    echo "db.sh: MariaDB ready on 127.0.0.1:$PORT (socket $SOCK); DSNs PCOIN WINGIFT VIPCARD STGIFT"
}

case "${1:-start}" in
    start) dbstart ;;
    stop) dbstop ;;
    *) echo "usage: $0 [start|stop]" >&2; exit 2 ;;
esac
