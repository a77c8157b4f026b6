#!/usr/bin/env bash
# Builds the Access/Excel ODBC stand-in (accessxls_odbc.c) into build/ beside this script, once for the Access driver
# names and once for the Excel ones (-DSTANDIN_EXCEL=1), each behind the Unicode layer (unicode_odbc.c), and writes
# build/odbcinst.ini (from the template odbcinst.ini, with absolute paths) and an empty build/odbc.ini.
# Installs nothing: needs gcc, unixodbc-dev (headers) and libsqliteodbc. Safe to run again.
# Its only output on stdout is the folder to use as ODBCSYSINI:
#   export ODBCSYSINI=$(stubs/odbc/build.sh)
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd -P)
out=$here/build

fail() { echo "build.sh: $*" >&2; exit 1; }
command -v gcc >/dev/null || fail "gcc is missing (Debian package gcc)"
[ -f /usr/include/sqlext.h ] || fail "ODBC headers are missing (Debian package unixodbc-dev)"
sqliteodbc=${SQLITEODBC:-/usr/lib/$(gcc -print-multiarch)/odbc/libsqlite3odbc.so}
[ -f "$sqliteodbc" ] || fail "$sqliteodbc is missing (Debian package libsqliteodbc)"
# The stand-in overrides ANSI functions, which unicode_odbc.c calls for the W calls because SQLite's driver has no
# W functions. Were there any, the two layers would not fit together.
if nm -D --defined-only "$sqliteodbc" | grep -qE ' SQL[A-Za-z]+W$'; then
  fail "$sqliteodbc exports W functions, which would bypass accessxls_odbc.c: the stand-in needs rework"
fi

mkdir -p "$out"
printf '*\n' > "$out/.gitignore"
# Each build of the stand-in gets the Unicode layer (unicode_odbc.c) in front of it, which is the library unixODBC
# loads.
for kind in access:0 excel:1; do
  lib=$out/lib${kind%:*}_odbc.so
  gcc -shared -fPIC -O2 -Wall -Wextra -o "$lib.tmp" "$here/accessxls_odbc.c" -DSTANDIN_EXCEL=${kind#*:} \
    -DSQLITEODBC_PATH="\"$sqliteodbc\"" \
    -Wl,--no-as-needed "$sqliteodbc" -Wl,-rpath,"$(dirname "$sqliteodbc")" -ldl
  mv -f "$lib.tmp" "$lib"
  w=$out/libunicode_${kind%:*}_odbc.so
  gcc -shared -fPIC -O2 -Wall -Wextra -o "$w.tmp" "$here/unicode_odbc.c" \
    -DACCESSXLS_PATH="\"$lib\"" -Wl,--no-as-needed "$lib" -Wl,-rpath,"$out" -ldl
  mv -f "$w.tmp" "$w"
done

ini=""
while IFS= read -r line || [ -n "$line" ]; do
  line=${line//@ACCESS@/$out/libunicode_access_odbc.so}; line=${line//@EXCEL@/$out/libunicode_excel_odbc.so}
  ini+="${line//@ODBCDIR@/$(dirname "$sqliteodbc")}"$'\n'
done < "$here/odbcinst.ini"
printf '%s' "$ini" > "$out/odbcinst.ini"
: > "$out/odbc.ini"
echo "$out"
