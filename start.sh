#!/bin/bash
# Starts Torrivex on this machine: installs what is missing, starts MariaDB, makes the program's databases and user,
# builds the program when it has not been built, writes settings.dat when it is missing, and runs Torrivex under mono
# (on a virtual display when there is none).
set -e
ROOT="$(cd "$(dirname "$0")" && pwd)"
OUT="$ROOT/Torrivex/src/bin/Debug/net48"
SQL="$ROOT/Torrivex/src/Database"
DB=torrivex
DOCS=torrivex_docs
DBUSER=torrivex

# Debian packages the program needs at run time.
missing=""
for p in mono-complete xvfb xauth mariadb-server libsqlite3-0; do
  dpkg -s "$p" >/dev/null 2>&1 || missing="$missing $p"
done
if [ -n "$missing" ]; then
  apt-get update
  DEBIAN_FRONTEND=noninteractive apt-get install -y $missing
fi

# MariaDB, with the SQL modes the program's SQL was written for (no strict mode: '' into a number is 0; NULL into a
# TIMESTAMP column is the current time).
if ! mariadb -uroot -e 'select 1' >/dev/null 2>&1; then
  mkdir -p /run/mysqld && chown mysql:mysql /run/mysqld
  (mysqld_safe >/dev/null 2>&1 &)
  for i in $(seq 1 60); do mariadb -uroot -e 'select 1' >/dev/null 2>&1 && break; sleep 1; done
fi
mariadb -uroot -e "SET GLOBAL sql_mode='NO_ENGINE_SUBSTITUTION'; SET GLOBAL explicit_defaults_for_timestamp=0;"

# The program's password: the one settings.dat already holds, else a new random one.
PW=""
if [ -f "$OUT/settings.dat" ]; then
  # One line or indented over several (the program rewrites the file when its options are saved).
  PW="$(tr -d '\r\n' < "$OUT/settings.dat" | sed -n 's:.*<OptionName>DBPassword</OptionName>[[:space:]]*<OptionValue>\([^<]*\)</OptionValue>.*:\1:p')"
fi
[ -n "$PW" ] || PW="$(tr -dc 'A-Za-z0-9' </dev/urandom | head -c 20)"

mariadb -uroot <<EOF
CREATE DATABASE IF NOT EXISTS $DB;
CREATE DATABASE IF NOT EXISTS $DOCS;
CREATE USER IF NOT EXISTS '$DBUSER'@'localhost' IDENTIFIED BY '$PW';
CREATE USER IF NOT EXISTS '$DBUSER'@'127.0.0.1' IDENTIFIED BY '$PW';
ALTER USER '$DBUSER'@'localhost' IDENTIFIED BY '$PW';
ALTER USER '$DBUSER'@'127.0.0.1' IDENTIFIED BY '$PW';
GRANT ALL PRIVILEGES ON $DB.* TO '$DBUSER'@'localhost', '$DBUSER'@'127.0.0.1';
GRANT ALL PRIVILEGES ON $DOCS.* TO '$DBUSER'@'localhost', '$DBUSER'@'127.0.0.1';
EOF
tables() { mariadb -uroot -N -e "select count(*) from information_schema.tables where table_schema='$1'"; }
[ "$(tables $DOCS)" != 0 ] || mariadb -uroot $DOCS < "$SQL/documents.sql"
[ "$(tables $DB)" != 0 ] || mariadb -uroot $DB < "$SQL/server.sql"
# The server connection's invoice and worksheet SQL joins the documents table with server tables.
mariadb -uroot $DB -e "CREATE VIEW IF NOT EXISTS tbCompletions_Documents AS SELECT * FROM $DOCS.tbCompletions_Documents"

# The program, built once.
if [ ! -f "$OUT/Torrivex.exe" ]; then
  if grep -q 'Torrivex.vbproj' "$ROOT/Torrivex.slnx"; then
    dotnet build "$ROOT/Torrivex.slnx"
  else
    dotnet build "$ROOT/Torrivex/src/Torrivex.vbproj"
  fi
fi

# The updater the program starts at an update (AutoUpdate) stands beside it, with its config.
cp -u "$ROOT/PatchControl/src/bin/Debug/net48/"PatchControl.exe* "$OUT/"

# settings.dat (VelviDex.Settings' XML): both databases on this machine.
if [ ! -f "$OUT/settings.dat" ]; then
  {
    echo '<?xml version="1.0" standalone="yes"?>'
    echo '<DocumentElement>'
    while read -r name value; do
      echo "  <ConfigValues><OptionName>$name</OptionName><OptionValue>$value</OptionValue></ConfigValues>"
    done <<EOF
DBServer 127.0.0.1
DBPort 3306
DBName $DB
DBUsername $DBUSER
DBPassword $PW
DBLocalServer \\utilocate.db
DBDrawingDatabase \\drawings.db
DocumentsDBServer 127.0.0.1
DocumentsDBPort 3306
DocumentsDBName $DOCS
DocumentsDBUsername $DBUSER
DocumentsDBPassword $PW
AuxiliaryReportFile \\Reports\\AuxiliarySheet.rpt
AuxilaryReportImageWidth 700
AuxilaryReportImageHeight 500
PrimaryReportImageWidth 700
PrimaryReportImageHeight 500
ApplicationID 1
FtpHost 127.0.0.1
ReportExportFolder LateReports
EOF
    echo '</DocumentElement>'
  } > "$OUT/settings.dat"
fi

if [ "$(mariadb -uroot -N -e "select count(*) from $DB.tbLogin_Users where SystemAccount = 0")" = 0 ]; then
  echo "No user yet. Make the first one (a manager, who then adds the others in Users), e.g.:"
  echo "  mariadb $DB -e \"INSERT INTO tbLogin_Users (FirstName, LastName, UserCategoryID, Password) VALUES ('First', 'Manager', 6, MD5('a password'))\""
fi

# A display: the machine's, else a virtual one.
if [ -z "$DISPLAY" ]; then
  n=99
  while [ -e /tmp/.X11-unix/X$n ] || [ -e /tmp/.X$n-lock ]; do n=$((n + 1)); done
  (Xvfb :$n -screen 0 1280x1024x24 >/dev/null 2>&1 &)
  export DISPLAY=:$n
  for i in $(seq 1 20); do [ -e /tmp/.X11-unix/X$n ] && break; sleep 0.5; done
  echo "Torrivex runs on the virtual display $DISPLAY; a screenshot of it: import -display $DISPLAY -window root screen.png (imagemagick)"
fi

export MONO_IOMAP=all
cd "$OUT"
exec mono Torrivex.exe
