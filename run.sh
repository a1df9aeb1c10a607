#!/bin/bash
# "bash run.sh" starts the program as on the device; "bash run.sh test [name]" builds and runs
# the tests. Both install what is missing, build, lay out the device folders and start the
# servers the program talks to, all on this machine.
set -e
cd "$(dirname "$0")"
ROOT=$PWD
need=""
for p in mono-complete xvfb python3-pyftpdlib fonts-liberation locales; do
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
  Xvfb :77 -screen 0 800x600x24 -nolisten tcp >/dev/null 2>&1 & pids="$pids $!"
  export DISPLAY=:77
fi
# The FTP server, holding the back office's lookup files, with PDS.INI's user and password.
export FTP_ROOT=${FTP_ROOT:-/tmp/maqs-ftp}
mkdir -p $FTP_ROOT && cp stubs/data/* $FTP_ROOT/
/usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p 2121 -u maqs -P maqs -d $FTP_ROOT -w >/tmp/maqs-ftp.log 2>&1 & pids="$pids $!"
sleep 1
cd bin
if [ "$1" = test ]; then
  mono --debug tests.exe $2
else
  [ -f /application/maqs.net/PDS.INI ] || cp ../src/PDS.INI /application/maqs.net/PDS.INI
  cp -n ../stubs/data/* /diskonchip/maqs.net/
  mono maqs5.exe
fi
