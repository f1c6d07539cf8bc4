#!/bin/bash
# Starts the database side that SellaTec needs on this machine: MariaDB on 127.0.0.1:3307 (data in
# .data/ at the top of the repository) and the SQL Server stand-in (stubs/SqlServer) on
# 127.0.0.1:14330, which creates the Welbedex database from src/Database/Welbedex.sql when it does not exist yet. Returns when
# the stand-in answers. Both run in the background until they are stopped.
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
data="$root/.data"
mkdir -p "$data"

answers() { (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }

if ! [ -d "$data/mysql" ]; then
    mariadb-install-db --auth-root-authentication-method=normal --datadir="$data/mysql" --user=root >"$data/install.log" 2>&1
fi
if ! answers 3307; then
    mariadbd --user=root --datadir="$data/mysql" --port=3307 --bind-address=127.0.0.1 \
        --socket="$data/mysqld.sock" --pid-file="$data/mysqld.pid" --lower_case_table_names=1 \
        --skip-log-bin >"$data/mariadb.log" 2>&1 &
fi

dotnet build "$root/stubs/SqlServer/SqlServer.vbproj" -c Release -o "$root/stubs/SqlServer/bin/out" -nologo -v q >"$data/build.log" 2>&1 \
    || { cat "$data/build.log"; exit 1; }

for i in $(seq 60); do answers 3307 && break; sleep 1; done
if ! answers 14330; then
    dotnet "$root/stubs/SqlServer/bin/out/SqlServer.dll" 14330 "Server=127.0.0.1;Port=3307;User ID=root;Password=" \
        Welbedex "$root/src/Database/Welbedex.sql" >"$data/sqlserver.log" 2>&1 &
fi
for i in $(seq 60); do
    if answers 14330; then exit 0; fi
    sleep 1
done
cat "$data/mariadb.log" "$data/sqlserver.log"
exit 1
