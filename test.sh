#!/usr/bin/env bash
# Installs what the build and the tests need, builds the program and runs its tests under Mono and Xvfb.
# Arguments go to the xunit runner (e.g. -class RilevatoreVirtuale.Tests.TimbraturaTest).
set -euo pipefail
cd "$(dirname "$0")"
need=()
command -v mono >/dev/null || need+=(mono-complete)
command -v xvfb-run >/dev/null || need+=(xvfb xauth)
dpkg -s libsqlite3-0 >/dev/null 2>&1 || need+=(libsqlite3-0)
# socat: a pseudo-terminal pair stands for the serial relay board and the serial RFID reader in the tests.
command -v socat >/dev/null || need+=(socat)
dpkg -s python3-aiosmtpd >/dev/null 2>&1 || need+=(python3-aiosmtpd)
command -v mariadbd >/dev/null || need+=(mariadb-server)
if [ ${#need[@]} -gt 0 ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}" >/dev/null
  # The tests start a MariaDB of their own on port 3306, so the service that the install may start stops.
  [[ " ${need[*]} " == *" mariadb-server "* ]] && { service mariadb stop >/dev/null 2>&1 || true; }
fi
dotnet build tests/RilevatoreVirtuale.Tests.vbproj -nologo -v q
# The stand-in for the green-pass reader's host program, beside the tests that start it.
dotnet build stubs/LettoreGreenPass/LettoreGreenPass.vbproj -nologo -v q -o tests/bin/Debug/net48
# The runner sits beside the tests, so that Application.StartupPath is the program's folder with its
# language file, schema and data folder, as it is for the program itself.
cp ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/* tests/bin/Debug/net48/
export MONO_IOMAP=all LANG=it_IT.UTF-8
# A local SMTP server (Debian's python3-aiosmtpd, /usr/bin/python3) on the first free port from
# 8025 (SMTP_PORTA) receives the program's mails into the Maildir Posta beside the tests.
SMTP_PORTA=$(/usr/bin/python3 -c 'import socket
for p in range(8025, 8125):
    try: socket.create_server(("127.0.0.1", p)).close(); print(p); break
    except OSError: pass')
export SMTP_PORTA
rm -rf tests/bin/Debug/net48/Posta
/usr/bin/python3 -m aiosmtpd -n -l "127.0.0.1:$SMTP_PORTA" -c aiosmtpd.handlers.Mailbox tests/bin/Debug/net48/Posta &
smtp=$!
# A MariaDB server (Debian's mariadb-server) of the tests' own on 127.0.0.1, root without a password,
# which the PC-Net tests fill. Port 3306, because conf_db.txt's DB_HOST cannot carry a port.
mydb=$(mktemp -d)
mariadb-install-db --no-defaults --user="$(id -un)" --datadir="$mydb/data" --auth-root-authentication-method=normal >/dev/null
mariadbd --no-defaults --user="$(id -un)" --datadir="$mydb/data" --socket="$mydb/sock" --bind-address=127.0.0.1 --port=3306 >"$mydb/log" 2>&1 &
mysql=$!
trap 'set +e; kill $smtp $mysql 2>/dev/null; wait $mysql; rm -rf "$mydb"' EXIT
for i in $(seq 30); do [ -S "$mydb/sock" ] || ! kill -0 $mysql 2>/dev/null && break; sleep 1; done
set +e
# A run that hangs prints the stacks of all its threads after 40 minutes (Mono's answer to SIGQUIT), then ends.
(cd tests/bin/Debug/net48 && xvfb-run -a -s "-screen 0 1280x1024x24" timeout -s QUIT -k 60 2400 mono xunit.console.exe RilevatoreVirtuale.Tests.dll -parallel none -noshadow "$@") | tee tests/bin/xunit-out.txt
rc=${PIPESTATUS[0]}
set -e
# Each failed test with its message comes last, after the sound library's messages on stderr.
grep -A6 '\[FAIL\]' tests/bin/xunit-out.txt || true
awk -F'[:,]' '/Total:/ {t=$2+0; e=$4+0; f=$6+0; s=$8+0; printf "%d passed, %d failed, %d skipped\n", t-e-f-s, f+e, s}' tests/bin/xunit-out.txt | tail -1
exit $rc
