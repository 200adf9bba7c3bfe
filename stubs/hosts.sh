#!/usr/bin/env bash
# Starts the hosts that extExportSrv talks to, each on 127.0.0.1 (see README.md):
#   MariaDB with the Detail schema (src/Detail.sql), behind the SQL Server stand-in on port 1433;
#   the FTP server (pyftpdlib) on port 21, user export, password export, folder $HOSTS/ftp;
#   the update web server on port 8000 over $HOSTS/www (files under transfer/ExtMod/).
# Installs the Debian packages it needs first. Runs as root; a host already listening is kept.
set -euo pipefail
cd "$(dirname "$0")/.."
HOSTS=/tmp/extExportSrv-hosts
listening() { (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }

pkgs=""
command -v mono >/dev/null || pkgs="$pkgs mono-complete"
command -v xvfb-run >/dev/null || pkgs="$pkgs xvfb xauth"
command -v trayer >/dev/null || pkgs="$pkgs trayer"
command -v mariadbd >/dev/null || pkgs="$pkgs mariadb-server"
/usr/bin/python3 -c 'import pyftpdlib' 2>/dev/null || pkgs="$pkgs python3-pyftpdlib"
if [ -n "$pkgs" ]; then
  apt-get update -q
  DEBIAN_FRONTEND=noninteractive apt-get install -y -q $pkgs
fi

mkdir -p "$HOSTS/ftp" "$HOSTS/www/transfer/ExtMod"
listening 3306 || service mariadb start >"$HOSTS/mariadb.log" 2>&1
mariadb < src/Detail.sql
mariadb -e "CREATE USER IF NOT EXISTS 'export'@'localhost' IDENTIFIED BY 'export';
            GRANT ALL ON dbo.* TO 'export'@'localhost';"

if ! listening 1433; then
  dotnet build -v q -nologo stubs/TdsServer/TdsServer.vbproj
  setsid nohup mono stubs/TdsServer/bin/Debug/net48/TdsServer.exe \
    "Server=/run/mysqld/mysqld.sock;Protocol=Unix;User ID=export;Password=export" >"$HOSTS/tds.log" 2>&1 &
fi
if ! listening 21; then
  setsid nohup /usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p 21 -u export -P export -w -d "$HOSTS/ftp" \
    >"$HOSTS/ftp.log" 2>&1 &
fi
if ! listening 8000; then
  setsid nohup /usr/bin/python3 -m http.server 8000 --bind 127.0.0.1 --directory "$HOSTS/www" \
    >"$HOSTS/www.log" 2>&1 &
fi

for port in 1433 21 8000; do
  for i in $(seq 50); do listening $port && break; sleep 0.2; done
  listening $port || { echo "nothing listens on port $port; see $HOSTS/*.log" >&2; exit 1; }
done
echo "hosts ready: SQL Server stand-in 1433, FTP 21, update server 8000 (folders in $HOSTS)"
