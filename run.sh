#!/usr/bin/env bash
# Build, test and start the two programs under Mono (see README.md).
#   ./run.sh test      install what is missing, build everything, run all tests
#   ./run.sh fcsvcmp   build and start Fcsvcmp (CSV比較)
#   ./run.sh fsql [args]  build and start Fsql (args, e.g. /UM~path, are handed to it)
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$PWD

install_packages() {
  export LANG=C.UTF-8 LC_ALL=C.UTF-8
  local pkgs="mono-runtime libmono-system-windows-forms4.0-cil libmono-system-data4.0-cil libmono-system-xml-linq4.0-cil
    libmono-i18n-cjk4.0-cil libmono-system-runtime-serialization4.0-cil xvfb xauth fonts-ipafont-gothic fonts-ipafont-mincho
    locales unixodbc odbcinst libsqliteodbc unixodbc-dev gcc cups-daemon cups-client
    mariadb-server postgresql odbc-mariadb odbc-postgresql"
  local missing=""
  for p in $pkgs; do dpkg -s "$p" >/dev/null 2>&1 || missing="$missing $p"; done
  if [ -n "$missing" ]; then
    apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $missing >/dev/null
  fi
  if ! locale -a | grep -qi '^ja_JP.utf8$'; then
    sed -i 's/^# *ja_JP.UTF-8/ja_JP.UTF-8/' /etc/locale.gen; grep -q '^ja_JP.UTF-8' /etc/locale.gen || echo 'ja_JP.UTF-8 UTF-8' >> /etc/locale.gen
    locale-gen >/dev/null
  fi
  # Shift_JIS (code page 932) as on the Japanese Windows the programs are written for: Mono's Encoding.Default
  # follows the locale.
  locale -a | grep -qi '^ja_JP.sjis$' || localedef --no-warnings=ascii -f SHIFT_JIS -i ja_JP ja_JP.SJIS
  [ -f /usr/lib/mono/gac/Microsoft.VisualBasic/10.0.0.0__b03f5f7f11d50a3a/Microsoft.VisualBasic.dll ] ||
    { echo "Visual Basic run-time for Mono is missing from /usr/lib/mono/gac/Microsoft.VisualBasic"; exit 1; }
  export LANG=ja_JP.SJIS LC_ALL=ja_JP.SJIS MONO_IOMAP=all
  # Access/Excel ODBC stand-in (stubs/odbc): built here, registered in the project's own odbcinst.ini
  ODBCSYSINI=$("$ROOT/stubs/odbc/build.sh"); export ODBCSYSINI
  # The desktop's file association and Notepad (stubs/desktop): what the programs open is written to STUB_OPEN_FILE.
  export PATH="$ROOT/stubs/desktop:$PATH" STUB_OPEN_FILE=/tmp/stub-open/open.log
  mkdir -p /tmp/stub-open && chmod 777 /tmp/stub-open
}

# Stand-in printer: a CUPS queue on the backend stubs/printer/stubfile, writing each job to $STUB_PRINTER_FILE,
# made the default printer.
setup_printer() {
  export STUB_PRINTER_FILE=/tmp/stub-printer/print.out
  mkdir -p /tmp/stub-printer && chmod 777 /tmp/stub-printer
  install -m 0700 "$ROOT/stubs/printer/stubfile" /usr/lib/cups/backend/stubfile
  pgrep -x cupsd >/dev/null || /usr/sbin/cupsd
  for i in 1 2 3 4 5 6 7 8 9 10; do lpstat -r >/dev/null 2>&1 && break; sleep 0.5; done
  lpadmin -p StubPrinter -E -v "stubfile:$STUB_PRINTER_FILE" -P "$ROOT/stubs/printer/StubPrinter.ppd" 2>/dev/null
  lpadmin -d StubPrinter
}

# Stand-ins for the MySQL and SQL Server connection kinds (C1/C2): MariaDB and PostgreSQL on 127.0.0.1, default
# ports, each with the database fsqltest and the user fsql (password fsql). Safe to run again, and while another
# run is starting them.
start_servers() {
  exec 9>/tmp/fsql-servers.lock; flock 9
  mysqladmin ping --silent 2>/dev/null || /etc/init.d/mariadb start >/dev/null 2>&1
  mysql -u root -e "CREATE DATABASE IF NOT EXISTS fsqltest;
    CREATE USER IF NOT EXISTS 'fsql'@'localhost' IDENTIFIED BY 'fsql'; CREATE USER IF NOT EXISTS 'fsql'@'%' IDENTIFIED BY 'fsql';
    GRANT ALL ON fsqltest.* TO 'fsql'@'localhost'; GRANT ALL ON fsqltest.* TO 'fsql'@'%';"
  local cluster
  cluster=$(pg_lsclusters -h | head -1 | awk '{print $1" "$2}')
  [ -n "$cluster" ] || { cluster="$(ls /usr/lib/postgresql | sort -n | tail -1) main"; pg_createcluster $cluster >/dev/null; }
  pg_lsclusters -h | grep -q ' online ' || pg_ctlcluster $cluster start
  (cd /tmp && runuser -u postgres -- psql -q -v ON_ERROR_STOP=1 <<'SQL'
SELECT 'CREATE ROLE fsql LOGIN PASSWORD ''fsql''' WHERE NOT EXISTS (SELECT 1 FROM pg_roles WHERE rolname = 'fsql')\gexec
SELECT 'CREATE DATABASE fsqltest OWNER fsql' WHERE NOT EXISTS (SELECT 1 FROM pg_database WHERE datname = 'fsqltest')\gexec
SQL
  )
  flock -u 9
}

# Stand-in for the help web site (stubs/help/serve.py) on 127.0.0.1:8931, logging to /tmp/stub-help/serve.log, and
# http_proxy (which Mono's WebClient follows) set to it, so help at the addresses the code names reaches stubs/help.
# Safe to run again while it runs; one that another checkout started is replaced, as it serves that checkout's files.
# Called after the builds, as dotnet would send its package downloads there too.
start_help() {
  export http_proxy=http://127.0.0.1:8931
  mkdir -p /tmp/stub-help && chmod 777 /tmp/stub-help
  [ "$(cat /tmp/stub-help/root 2>/dev/null)" = "$ROOT" ] && (exec 3<>/dev/tcp/127.0.0.1/8931) 2>/dev/null && return
  kill "$(cat /tmp/stub-help/pid 2>/dev/null)" 2>/dev/null && sleep 0.5
  setsid python3 "$ROOT/stubs/help/serve.py" 8931 >>/tmp/stub-help/serve.log 2>&1 </dev/null &
  echo $! >/tmp/stub-help/pid; echo "$ROOT" >/tmp/stub-help/root
  for i in 1 2 3 4 5 6 7 8 9 10; do (exec 3<>/dev/tcp/127.0.0.1/8931) 2>/dev/null && return; sleep 0.5; done
}

build() {
  dotnet build "$ROOT/tests/Fcsvcmp.Tests/Fcsvcmp.Tests.vbproj" -c Debug -nologo -v q
  dotnet build "$ROOT/tests/Fsql.Tests/Fsql.Tests.vbproj" -c Debug -nologo -v q
}

# Runs each test assembly with xunit's console runner copied beside it (so Application.StartupPath is the test's own
# output folder, where the programs' shipped files are), under Mono and Xvfb, with HOME set to a new temporary folder.
run_tests() {
  local facades runner home rc=0
  facades=$(dirname "$(readlink -f "$(command -v dotnet)")")/sdk
  runner=$(dirname "$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)")
  home=$(mktemp -d)
  for name in Fcsvcmp.Tests Fsql.Tests; do
    local out="$ROOT/tests/$name/bin/Debug/net48"
    cp -n "$facades"/*/Microsoft/Microsoft.NET.Build.Extensions/net461/lib/*.dll "$out"/ 2>/dev/null || true
    cp -n "$runner"/* "$out"/ 2>/dev/null || true
    mkdir -p "$home/$name"
    set +e
    (cd "$out" && HOME="$home/$name" xvfb-run -a mono --debug ./xunit.console.exe "$name.dll" -noshadow -parallel none -xml "$home/$name.xml")
    [ $? -eq 0 ] || rc=1
    set -e
  done
  python3 - "$rc" "$home"/Fcsvcmp.Tests.xml "$home"/Fsql.Tests.xml <<'PY'
import sys, xml.etree.ElementTree as ET
total = failed = 0
for f in sys.argv[2:]:
    try:
        a = ET.parse(f).getroot().find("assembly")
        total += int(a.get("total")); failed += int(a.get("failed")) + int(a.get("errors", 0))
    except Exception:
        failed += 1
print(f"{total - failed} passed, {failed} failed")
sys.exit(1 if total == 0 or failed or sys.argv[1] != "0" or len(sys.argv) < 4 else 0)
PY
}

case "${1:-}" in
  test) install_packages; setup_printer; start_servers; build; start_help; run_tests ;;
  fcsvcmp)
    install_packages; setup_printer
    dotnet build "$ROOT/001_Fcsvcmp/src/Fcsvcmp.vbproj" -nologo -v q
    exe="$ROOT/001_Fcsvcmp/src/bin/Debug/net48/Fcsvcmp.exe"
    if [ -n "${DISPLAY:-}" ]; then mono --debug "$exe"; else xvfb-run -a mono --debug "$exe"; fi ;;
  fsql)
    install_packages; setup_printer; start_servers
    dotnet build "$ROOT/002_AppForms/src/AppForms.vbproj" -nologo -v q
    start_help
    exe="$ROOT/002_AppForms/src/bin/Debug/net48/Fsql.exe"
    cd "$(dirname "$exe")"
    if [ -n "${DISPLAY:-}" ]; then mono --debug "$exe" "${@:2}"; else xvfb-run -a mono --debug "$exe" "${@:2}"; fi ;;
  *) echo "usage: $0 test|fcsvcmp|fsql"; exit 2 ;;
esac
