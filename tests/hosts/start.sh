#!/usr/bin/env bash
# Starts on loopback the hosts the Configuration tests use (Debian packages slapd, python3-aiosmtpd, mariadb-server):
#   LDAP   ldap://127.0.0.1:3389, test directory dc=example,dc=test (directory.ldif), data in /tmp/quadalio-ldap
#   SMTP   127.0.0.1:8025, each received mail kept in the maildir /tmp/quadalio-mail
#   MySQL  MariaDB on 127.0.0.1:3306, database "quadalio", user "quadalio", password "quadalio"
cd "$(dirname "$0")"
if ! ldapsearch -x -H ldap://127.0.0.1:3389 -b dc=example,dc=test -s base >/dev/null 2>&1; then
  rm -rf /tmp/quadalio-ldap && mkdir -p /tmp/quadalio-ldap
  slapd -f "$PWD/slapd.conf" -h ldap://127.0.0.1:3389/ && sleep 1
  ldapadd -x -H ldap://127.0.0.1:3389 -D cn=admin,dc=example,dc=test -w secret -f directory.ldif >/dev/null
fi
if ! (echo > /dev/tcp/127.0.0.1/8025) 2>/dev/null; then
  mkdir -p /tmp/quadalio-mail/cur /tmp/quadalio-mail/new /tmp/quadalio-mail/tmp
  nohup /usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:8025 -c aiosmtpd.handlers.Mailbox /tmp/quadalio-mail >/dev/null 2>&1 &
fi
mysqladmin ping >/dev/null 2>&1 || /etc/init.d/mariadb start >/dev/null
mysql -e "CREATE DATABASE IF NOT EXISTS quadalio; CREATE USER IF NOT EXISTS 'quadalio'@'127.0.0.1' IDENTIFIED BY 'quadalio';
  CREATE USER IF NOT EXISTS 'quadalio'@'localhost' IDENTIFIED BY 'quadalio';
  GRANT ALL ON quadalio.* TO 'quadalio'@'127.0.0.1'; GRANT ALL ON quadalio.* TO 'quadalio'@'localhost';"
for i in 1 2 3 4 5 6 7 8 9 10; do (echo > /dev/tcp/127.0.0.1/8025) 2>/dev/null && break; sleep 1; done
