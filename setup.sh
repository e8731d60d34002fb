#!/usr/bin/env bash
# Installs what the build, the start and the tests need where it is missing, starts MariaDB and creates the
# database user that src/web.config's DefaultConnection names, allowed to create its database.
set -e
packages="mono-fastcgi-server4 nginx-light mariadb-server libmono-system-web-mvc3.0-cil libmono-microsoft-web-infrastructure1.0-cil"
missing=$(for p in $packages; do dpkg -s "$p" >/dev/null 2>&1 || echo "$p"; done)
if [ -n "$missing" ]; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y --no-install-recommends $missing
fi
mariadb-admin ping >/dev/null 2>&1 || service mariadb start
mariadb -e "CREATE USER IF NOT EXISTS 'hicpit2'@'localhost' IDENTIFIED BY 'hicpit2'; GRANT ALL ON hicpit2.* TO 'hicpit2'@'localhost';"
