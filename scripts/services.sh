#!/usr/bin/env bash
# Starts (or stops) the local servers the program needs, all on this machine:
#   MariaDB (private data directory, loaded from db/), the SQL Server stand-in of stubs/TdsServer,
#   an FTP server and an SMTP server.
# Usage: bash scripts/services.sh start|stop [mariadb|tds|ftp|smtp ...]
set -u
here=$(cd "$(dirname "$0")/.." && pwd)
run=${REQUIS_RUN:-$here/.run}
mkdir -p "$run"
MYPORT=${REQUIS_MYSQL_PORT:-3307}
sock="$run/mysql.sock"

start_mariadb() {
  if [ -S "$sock" ] && mariadb --socket="$sock" -uroot -e 'select 1' >/dev/null 2>&1; then
    [ "${REQUIS_RELOAD_DB:-0}" = 1 ] && load_db; return
  fi
  if [ ! -d "$run/mysql/mysql" ]; then
    mariadb-install-db --no-defaults --user=root --datadir="$run/mysql" --auth-root-authentication-method=normal >"$run/mysql-install.log" 2>&1 || { cat "$run/mysql-install.log"; return 1; }
    fresh=1
  fi
  mariadbd --no-defaults --user=root --datadir="$run/mysql" --socket="$sock" --port="$MYPORT" \
    --bind-address=127.0.0.1 --lower-case-table-names=1 --character-set-server=utf8mb4 \
    --collation-server=utf8mb4_general_ci --sql-mode=ANSI_QUOTES --log-error="$run/mysql.err" \
    --pid-file="$run/mysql.pid" >/dev/null 2>&1 &
  for _ in $(seq 1 60); do
    mariadb --socket="$sock" -uroot -e 'select 1' >/dev/null 2>&1 && break; sleep 0.5
  done
  mariadb --socket="$sock" -uroot -e "CREATE USER IF NOT EXISTS 'requis'@'127.0.0.1' IDENTIFIED BY 'requis'; GRANT ALL ON *.* TO 'requis'@'127.0.0.1'; FLUSH PRIVILEGES;" || return 1
  if [ "${fresh:-0}" = 1 ] || [ "${REQUIS_RELOAD_DB:-0}" = 1 ]; then load_db; fi
}

load_db() {
  for f in "$here"/db/*.sql; do
    [ -f "$f" ] || continue
    mariadb --socket="$sock" -uroot --default-character-set=utf8mb4 < "$f" || { echo "db: $f failed"; return 1; }
  done
}

stop_mariadb() { [ -f "$run/mysql.pid" ] && kill "$(cat "$run/mysql.pid")" 2>/dev/null; rm -f "$run/mysql.pid"; }

FILES=${REQUIS_FILES:-/var/lib/requisiciones/files}   # FilePath of App.config: the FTP root
MAILHOSTS="mail.empresa.example mail.zalriro.example mail.company.example smtp.company.example mail.notificaciones.example smtp.correo.example"

start_ftp() {
  mkdir -p "$FILES/Requisiciones/FOTOS PRODUCTOS" "$FILES/Facturas" "$FILES/REQUISICIONES/assets"
  cp -n "$here/src/Plantillas/OrdenCompra.xlsx" "$FILES/REQUISICIONES/assets/PlantillaOrdenCompra.xlsx"
  cp -n "$here/src/Plantillas/logo requisiciones.png" "$FILES/REQUISICIONES/assets/"
  mkdir -p "$FILES/firmas"   # blank signatures of the sample users (db/03_data.sql)
  for u in solicita autoriza compras almacen admin; do cp -n "$here/src/Plantillas/logo requisiciones.png" "$FILES/firmas/$u.png"; done
  for f in FAC-100 FAC-200; do   # blank PDFs of the sample invoices (UTIL_File in db/03_data.sql, read through FacturasPath)
    [ -f "$FILES/Facturas/$f.pdf" ] || printf '%s\n' '%PDF-1.4' '1 0 obj<</Type/Catalog/Pages 2 0 R>>endobj' '2 0 obj<</Type/Pages/Kids[3 0 R]/Count 1>>endobj' \
      '3 0 obj<</Type/Page/Parent 2 0 R/MediaBox[0 0 612 792]>>endobj' xref '0 4' '0000000000 65535 f ' '0000000009 00000 n ' \
      '0000000052 00000 n ' '0000000101 00000 n ' 'trailer<</Size 4/Root 1 0 R>>' startxref 164 '%%EOF' >"$FILES/Facturas/$f.pdf"
  done
  pgrep -f "pyftpdlib -i 127.0.0.1" >/dev/null && return 0
  /usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p 2121 -w -d "$FILES" -u requis -P requis -r 30000-30009 >"$run/ftp.log" 2>&1 &
}

# SMTP: the host names the code sends to resolve to this machine; ports 25 and 587 offer STARTTLS with a
# self-signed certificate that Mono trusts (stubs/MailServer). Each mail lands in $run/mail as an .eml file.
start_smtp() {
  for h in $MAILHOSTS; do grep -q " $h\$" /etc/hosts || echo "127.0.0.1 $h" >> /etc/hosts; done
  if [ ! -f "$run/smtp.pem" ]; then
    san=$(for h in $MAILHOSTS; do printf 'DNS:%s,' "$h"; done)
    openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=mail.empresa.example" \
      -addext "subjectAltName=${san%,}" -keyout "$run/smtp.key" -out "$run/smtp.pem" >/dev/null 2>&1
  fi
  # Mono's store files a certificate under its subject's hash: a pass that replaces an older certificate of the
  # same name can delete the new one with the old, so a second pass puts it back.
  for _ in 1 2; do cert-sync --user "$run/smtp.pem" >/dev/null 2>&1; done
  printf 'openssl_conf = c\n[c]\nssl_conf = s\n[s]\nsystem_default = d\n[d]\nCipherString = DEFAULT@SECLEVEL=0\nMinProtocol = TLSv1\n' > "$run/openssl.cnf"
  mkdir -p "$run/mail"
  pgrep -f "MailServer.dll" >/dev/null && return 0
  dotnet build -v q -nologo "$here/stubs/MailServer/MailServer.vbproj" -o "$run/bin/MailServer" >"$run/mailserver-build.log" 2>&1 || { cat "$run/mailserver-build.log"; return 1; }
  OPENSSL_CONF="$run/openssl.cnf" dotnet "$run/bin/MailServer/MailServer.dll" "$run/mail" "$run/smtp.pem" "$run/smtp.key" >"$run/smtp.log" 2>&1 &
}

stop_proc() { pkill -f "$1" 2>/dev/null; true; }

start_tds() {
  if [ -f "$run/tds.pid" ] && kill -0 "$(cat "$run/tds.pid")" 2>/dev/null; then return 0; fi
  dotnet build "$here/stubs/TdsServer/TdsServer.vbproj" -c Release -o "$run/tds-bin" >"$run/tds-build.log" 2>&1 || { tail -20 "$run/tds-build.log"; return 1; }
  REQUIS_MYSQL_PORT=$MYPORT TDS_PORT=${REQUIS_TDS_PORT:-1433} nohup dotnet "$run/tds-bin/TdsServer.dll" >"$run/tds.log" 2>&1 &
  echo $! >"$run/tds.pid"
  for _ in $(seq 1 40); do
    grep -q listening "$run/tds.log" 2>/dev/null && return 0; sleep 0.25
  done
  cat "$run/tds.log"; return 1
}

stop_tds() { [ -f "$run/tds.pid" ] && kill "$(cat "$run/tds.pid")" 2>/dev/null; rm -f "$run/tds.pid"; }

cmd=${1:-start}; shift || true
parts=${*:-mariadb}
for p in $parts; do
  case "$cmd:$p" in
    start:mariadb) start_mariadb ;;
    stop:mariadb) stop_mariadb ;;
    reload:mariadb) start_mariadb && load_db ;;
    start:ftp) start_ftp ;;
    stop:ftp) stop_proc "pyftpdlib -i 127.0.0.1" ;;
    start:smtp) start_smtp ;;
    stop:smtp) stop_proc "MailServer.dll" ;;
    start:tds) start_tds ;;
    stop:tds) stop_tds ;;
    *) echo "services: unknown $cmd $p"; exit 2 ;;
  esac
done
