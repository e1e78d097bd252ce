#!/usr/bin/env bash
# The MySQL client programs the code starts, as Debian's mariadb-client tools (run as root, idempotent).
#   bash .ci/mysql-tools.sh <program folder>...    e.g. src/bin/Release/net48 tests/bin/Release/net48
# - <folder>/mysqldump.exe, mysqlcheck.exe, mysql.exe (the code's App_Path & "..."): copies of mariadb-dump,
#   mariadb-check and mariadb. Copies, not links or scripts: the code waits for the tool by its process name
#   (IsProcessRunning("mysqldump")), and Mono names a process after the file it runs (/proc/<pid>/exe, less
#   ".exe"): a link shows as "mariadb-dump", a script as "dash".
# - "mysql.exe" (import_data_kwitansi): Mono looks for it in the current folder, then on PATH: /usr/local/bin.
# - "C:\vansql\mysql\bin\mysql.exe" (import_data, import_data_deposit, import_data_master): Mono 6.8 maps no drive
#   letters (MONO_IOMAP changes nothing in Process.Start). It looks for a file of that literal name, backslashes
#   and all, in the current folder, then in each PATH folder, and runs <that folder>/C:/vansql/mysql/bin/mysql.exe
#   (backslashes turned into slashes, "C:" a plain folder). So /usr/local/bin holds both names.
set -eu
command -v mariadb-dump >/dev/null || DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mariadb-client >/dev/null || exit 1
for d in "$@"; do
  mkdir -p "$d" || exit 1
  install -m 755 "$(command -v mariadb-dump)" "$d/mysqldump.exe"
  install -m 755 "$(command -v mariadb-check)" "$d/mysqlcheck.exe"
  install -m 755 "$(command -v mariadb)" "$d/mysql.exe"
done
B=/usr/local/bin
ln -sf "$(command -v mariadb)" "$B/mysql.exe"
mkdir -p "$B/C:/vansql/mysql/bin"
ln -sf "$(command -v mariadb)" "$B/C:/vansql/mysql/bin/mysql.exe"
ln -sf "$(command -v mariadb)" "$B/C:\\vansql\\mysql\\bin\\mysql.exe"
exit 0
