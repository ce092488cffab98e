#!/usr/bin/env bash
# Starts what the library needs on this machine, all local:
#   MariaDB with a fresh database DB (sql/schema.sql, the host tables and SEED),
#   Xvfb on display :99 for the dialogs,
#   a certificate for localhost made by openssl and trusted by the system and by Mono (one for the
#   machine, in /var/lib/poslinktoothersystem, so that every checkout's server shows the same),
#   the partner server stand-in on LEDGER and the three ports.
# Usage: stubs/services.sh DB SEED LEDGER HTTPPORT HTTPSPORT CENTERPORT  (after the build)
set -e
here=$(cd "$(dirname "$0")" && pwd)
db=$1; seed=$2; ledger=$3; http=$4; https=$5; center=$6

if ! mysqladmin ping > /dev/null 2>&1; then
  mkdir -p /run/mysqld && chown mysql:mysql /run/mysqld
  (mysqld_safe > /dev/null 2>&1 &)
  for i in $(seq 60); do mysqladmin ping > /dev/null 2>&1 && break; sleep 1; done
fi
mysql -e "DROP DATABASE IF EXISTS $db; CREATE DATABASE $db CHARACTER SET utf8mb4;
  CREATE USER IF NOT EXISTS 'pos'@'localhost' IDENTIFIED BY 'pos'; CREATE USER IF NOT EXISTS 'pos'@'127.0.0.1' IDENTIFIED BY 'pos';
  GRANT ALL ON $db.* TO 'pos'@'localhost'; GRANT ALL ON $db.* TO 'pos'@'127.0.0.1';"
cat "$here/../sql/schema.sql" "$here/host_schema.sql" "$seed" | mysql "$db"

if ! { [ -e /tmp/.X99-lock ] && kill -0 "$(tr -d ' ' < /tmp/.X99-lock)" 2> /dev/null; }; then
  rm -f /tmp/.X99-lock /tmp/.X11-unix/X99
  (Xvfb :99 -screen 0 1280x1024x24 > /dev/null 2>&1 &)
  for i in $(seq 20); do [ -e /tmp/.X11-unix/X99 ] && break; sleep 0.5; done
fi

cert=/var/lib/poslinktoothersystem
if [ ! -f "$cert/localhost.pfx" ]; then
  mkdir -p "$cert"
  openssl req -x509 -newkey rsa:2048 -nodes -keyout "$cert/localhost.key" -out "$cert/localhost.crt" -days 3650 \
    -subj /CN=localhost -addext subjectAltName=DNS:localhost 2> /dev/null
  # Mono reads only the older PKCS#12 ciphers.
  openssl pkcs12 -export -out "$cert/localhost.pfx" -inkey "$cert/localhost.key" -in "$cert/localhost.crt" -passout pass: \
    -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1
  cp "$cert/localhost.crt" /usr/local/share/ca-certificates/poslinktoothersystem-localhost.crt
  update-ca-certificates > /dev/null
  cert-sync --quiet /etc/ssl/certs/ca-certificates.crt
fi

# A partner server already on these ports, from this checkout or another, makes way.
pkill -f "PartnerServer.exe [^ ]* $http " && sleep 1
rm -f "$here/.partner-$http.log"
mono "$here/PartnerServer/bin/Debug/net48/PartnerServer.exe" "$ledger" "$http" "$https" "$center" "$cert/localhost.pfx" \
  > "$here/.partner-$http.log" 2>&1 &
for i in $(seq 30); do grep -q ready "$here/.partner-$http.log" && exit 0; sleep 1; done
cat "$here/.partner-$http.log"; exit 1
