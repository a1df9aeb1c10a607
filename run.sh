#!/bin/bash
# "bash run.sh [online|offline]" starts the program as on the device; "bash run.sh test [name]" builds and runs
# the tests. Both install what is missing, build, lay out the device folders and start the
# servers the program talks to, all on this machine.
set -e
cd "$(dirname "$0")"
ROOT=$PWD
need=""
for p in mono-complete xvfb python3-pyftpdlib fonts-liberation locales postgresql matchbox-window-manager; do
  dpkg -s $p >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
  apt-get update && DEBIAN_FRONTEND=noninteractive apt-get install -y $need
fi
if ! locale -a | grep -qi '^en_GB.utf8$'; then
  sed -i 's/^# *en_GB.UTF-8/en_GB.UTF-8/' /etc/locale.gen && locale-gen
fi
dotnet build maqs5.slnx -v q -nologo
export MONO_IOMAP=all LANG=en_GB.UTF-8 FONTCONFIG_FILE=$ROOT/stubs/fonts.conf
# The device folders: \application\maqs.net, \diskonchip\maqs.net and \windows.
mkdir -p /application/maqs.net /diskonchip/maqs.net /windows
cp stubs/ctlpnl.exe /windows/ctlpnl.exe
pids=""
trap 'kill $pids 2>/dev/null || true' EXIT
if [ -z "$DISPLAY" ]; then
  Xvfb :77 -screen 0 800x600x24 -nolisten tcp -noreset >/dev/null 2>&1 & pids="$pids $!"
  export DISPLAY=:77
  for i in $(seq 100); do [ -S /tmp/.X11-unix/X77 ] && break; sleep 0.1; done
  # A window manager, so that each form is maximized to fill the screen as on the device.
  matchbox-window-manager >/dev/null 2>&1 & pids="$pids $!"
fi
# The FTP server, holding the back office's lookup files, with PDS.INI's user and password.
export FTP_ROOT=${FTP_ROOT:-/tmp/maqs-ftp}
mkdir -p $FTP_ROOT && cp stubs/data/* $FTP_ROOT/
/usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p 2121 -u maqs -P maqs -d $FTP_ROOT -w >/tmp/maqs-ftp.log 2>&1 & pids="$pids $!"
# The back office's SQL Server: PostgreSQL in a folder of its own, behind the TDS listener.
PG=/tmp/maqs-pg; PGBIN=$(ls -d /usr/lib/postgresql/*/bin | tail -1)
pkill -f "postgres -D $PG/data" && sleep 1; rm -rf $PG && mkdir -p $PG && chown postgres $PG
su postgres -c "$PGBIN/initdb -D $PG/data -A trust -U postgres" >/dev/null
su postgres -c "$PGBIN/pg_ctl -D $PG/data -o '-h 127.0.0.1 -p 5544 -k $PG' -l $PG/log -w start" >/dev/null
trap 'kill $pids 2>/dev/null; su postgres -c "$PGBIN/pg_ctl -D $PG/data -m fast stop" >/dev/null 2>&1 || true' EXIT
export PGHOST=127.0.0.1 PGPORT=5544 PGUSER=postgres PGDATABASE=maqs PGOPTIONS="-c client_min_messages=warning"
createdb maqs
psql -q -v ON_ERROR_STOP=1 -f stubs/sqlserver/schema.sql
dotnet bin/sqlserver/sqlserver.dll 14330 "Host=127.0.0.1;Port=5544;Username=postgres;Database=maqs" >/tmp/maqs-sqlserver.log 2>&1 & pids="$pids $!"
sleep 1
cd bin
if [ "$1" = test ]; then
  mono --debug tests.exe $2
else
  psql -q -f ../stubs/sqlserver/sample.sql
  [ -f /application/maqs.net/PDS.INI ] || cp ../src/PDS.INI /application/maqs.net/PDS.INI
  # "bash run.sh online" points DBConnStr at the database stand-in; "offline" blanks it.
  [ "$1" = online ] && sed -i 's|^DBConnStr=.*|DBConnStr=Data Source=127.0.0.1,14330;Initial Catalog=maqs;User ID=maqs;Password=maqs|I' /application/maqs.net/PDS.INI
  [ "$1" = offline ] && sed -i 's|^DBConnStr=.*|DBConnStr=|I' /application/maqs.net/PDS.INI
  cp -n ../stubs/data/* /diskonchip/maqs.net/
  mono maqs5.exe
fi
