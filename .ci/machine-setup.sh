#!/usr/bin/env bash
# Settings of this machine that the program expects of a Windows PC (run as root, idempotent; README "Running it here").
set -u
export DEBIAN_FRONTEND=noninteractive
need=()
for p in unixodbc odbc-mariadb cups-daemon cups-client cups-ppdc; do dpkg -s "$p" >/dev/null 2>&1 || need+=("$p"); done
if [ ${#need[@]} -gt 0 ]; then
  apt-get install -y -qq --no-install-recommends "${need[@]}" >/dev/null || exit 1
fi
# ODBC: Debian's MariaDB driver under the name form_cetak and LoginForm ask for.
MAODBC=$(dpkg -L odbc-mariadb | grep '/libmaodbc\.so$')
odbcinst -q -d -n "MySQL ODBC 3.51 Driver" >/dev/null 2>&1 ||
  printf '[MySQL ODBC 3.51 Driver]\nDescription=MariaDB Connector/ODBC under the driver name the program uses\nDriver=%s\n' "$MAODBC" | odbcinst -i -d -r >/dev/null
# A default printer: form_cetak reads its paper sizes (Mono throws without one). Output goes to /dev/null.
lpstat -r 2>/dev/null | grep -q "scheduler is running" || cupsd
for i in $(seq 1 50); do lpstat -r 2>/dev/null | grep -q "scheduler is running" && break; sleep 0.1; done
if ! lpstat -p ZalneLia >/dev/null 2>&1; then
  ppdc -d /tmp/zalnelia-ppd /usr/share/cups/drv/sample.drv >/dev/null 2>&1
  lpadmin -p ZalneLia -E -v file:///dev/null -P /tmp/zalnelia-ppd/generic.ppd
fi
lpadmin -d ZalneLia
# The Desktop folder a Windows user has: Mono's file dialogs open in it and stop on a message where it is missing.
mkdir -p "${HOME:-/root}/Desktop"
exit 0
