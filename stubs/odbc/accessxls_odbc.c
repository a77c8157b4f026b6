/*
 * accessxls_odbc.c - a stand-in for the Microsoft Access and Excel ODBC drivers on Linux/Mono.
 *
 * There are no Access (*.mdb, *.accdb) or Excel (*.xls, *.xlsx, ...) ODBC drivers for Linux. This tiny ODBC driver
 * is registered under their names (see build.sh, which writes odbcinst.ini) and forwards every call to SQLite's
 * ODBC driver (Debian package libsqliteodbc, libsqlite3odbc.so). So an ".mdb", ".xls" or ".xlsx" file named in
 * DBQ= is an SQLite database file (created when missing), not a real Access or Excel file, and SQL that only
 * Access or Excel understands (SELECT TOP n, Format(), Nz(), #2024/01/31#, [Sheet1$A1:B9] ranges, ...) fails
 * with SQLite's error.
 *
 * How it forwards: the library is linked with -Wl,--no-as-needed against libsqlite3odbc.so, so that library is a
 * DT_NEEDED dependency. unixODBC's driver manager loads a driver with lt_dlopen() and looks each ODBC function up
 * with lt_dlsym() on that handle; dlsym() on a handle searches the library and then its dependencies, so every
 * function not defined here is SQLite's own. Only these are defined here:
 *
 *   SQLDriverConnect  rewrites the keyword DBQ= (any case, at the start or after ';') to Database=, the only
 *                     keyword SQLite's driver knows for the file, then calls SQLite's SQLDriverConnect.
 *   SQLColAttribute   after SQLite's SQLColAttribute, reports the length of a string attribute in characters
 *                     (UTF-16 code units of the UTF-8 string) instead of bytes. unixODBC's SQLColAttributeW, which
 *                     Mono's System.Data.Odbc calls, turns an ANSI driver's length into bytes by multiplying it by
 *                     sizeof(SQLWCHAR), and Mono divides that by 2 to get characters: with SQLite's UTF-8 byte
 *                     count a Japanese column name such as 品名 came back padded with NUL characters.
 *
 * No SQLDriverConnectW or SQLColAttributeW is defined. Debian's libsqlite3odbc.so has no W (Unicode) functions,
 * so unixODBC converts each W call (Mono makes only W calls) to UTF-8 and calls the ANSI function, that is, the
 * two above. Defining SQLDriverConnectW here would break everything: after a driver's own SQLDriverConnectW,
 * unixODBC marks the connection as one with a Unicode driver and then demands the W form of every later call
 * (SQLExecDirectW: "IM001 Driver does not support this function"). build.sh refuses to build if SQLite's driver
 * ever exports SQLDriverConnectW or SQLColAttributeW, which the driver manager would call directly, bypassing
 * this file.
 *
 * Known limit (unixODBC 2.3.11, not this file): in SQLDriverConnectW for an ANSI driver the driver manager
 * converts the connection string into a buffer of one byte per character; iconv fails on any non-ASCII
 * character and it falls back to keeping the low byte of each one, so DBQ=/tmp/表.xls arrives here as
 * DBQ=/tmp/h.xls. Keep the DBQ paths ASCII. SQL text, names and data are converted correctly.
 *
 * The real functions are taken from a dlopen() handle of libsqlite3odbc.so (already loaded as our dependency, so
 * the same copy), never from the global scope, where unixODBC's own SQLDriverConnect could be found instead.
 */
#include <dlfcn.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sql.h>
#include <sqlext.h>
#include <sqlucode.h>

#ifndef SQLITEODBC_PATH
#define SQLITEODBC_PATH "/usr/lib/x86_64-linux-gnu/odbc/libsqlite3odbc.so"
#endif

typedef SQLRETURN (SQL_API *driver_connect_fn)(SQLHDBC, SQLHWND, SQLCHAR *, SQLSMALLINT, SQLCHAR *, SQLSMALLINT,
                                               SQLSMALLINT *, SQLUSMALLINT);
typedef SQLRETURN (SQL_API *col_attribute_fn)(SQLHSTMT, SQLUSMALLINT, SQLUSMALLINT, SQLPOINTER, SQLSMALLINT,
                                              SQLSMALLINT *, SQLLEN *);

/* The function NAME of SQLite's ODBC driver, or NULL (with a message on stderr). */
static void *real_function(const char *name, void *self)
{
    static void *handle;
    void *fn;
    if (!handle) {
        handle = dlopen(SQLITEODBC_PATH, RTLD_LAZY | RTLD_LOCAL);
        if (!handle) {
            fprintf(stderr, "accessxls_odbc: cannot load %s: %s\n", SQLITEODBC_PATH, dlerror());
            return NULL;
        }
    }
    fn = dlsym(handle, name);
    if (!fn || fn == self) { /* fn == self would call ourselves for ever */
        fprintf(stderr, "accessxls_odbc: %s not found in %s\n", name, SQLITEODBC_PATH);
        return NULL;
    }
    return fn;
}

static int ieq_prefix(const char *s, const char *prefix)
{
    for (; *prefix; s++, prefix++) {
        char c = *s;
        if (c >= 'a' && c <= 'z') c = (char)(c - 'a' + 'A');
        if (c != *prefix) return 0;
    }
    return 1;
}

/*
 * A copy of the connection string IN (LEN bytes) with every attribute DBQ=value (keyword in any case, at the start
 * or after ';') written as Database=value. SQLite's driver takes keys and values literally, so the spaces around
 * that keyword and around its value are dropped. Values in braces, {...;...}, are copied whole.
 */
static char *rewrite_dbq(const char *in, size_t len)
{
    char *out = malloc(len * 2 + 16); /* each "DBQ=" (4 bytes) grows by 5 */
    size_t i = 0, o = 0;
    int at_key = 1, in_dbq = 0;
    if (!out) return NULL;
    while (i <= len) {
        if (in_dbq && (i == len || in[i] == ';')) { /* end of an unbraced DBQ value: drop its trailing spaces */
            while (o > 0 && (out[o - 1] == ' ' || out[o - 1] == '\t')) o--;
            in_dbq = 0;
        }
        if (i == len) break;
        if (at_key) {
            size_t k = i, j;
            at_key = 0;
            while (k < len && (in[k] == ' ' || in[k] == '\t')) k++;
            if (len - k >= 3 && ieq_prefix(in + k, "DBQ")) {
                for (j = k + 3; j < len && (in[j] == ' ' || in[j] == '\t'); j++) ;
                if (j < len && in[j] == '=') {
                    memcpy(out + o, "Database=", 9);
                    o += 9;
                    for (i = j + 1; i < len && (in[i] == ' ' || in[i] == '\t'); i++) ;
                    if (i < len && in[i] == '{') goto braces;
                    in_dbq = 1;
                }
            }
            continue;
        }
        if (in[i] == ';') {
            at_key = 1;
        } else if (in[i] == '=') {
            out[o++] = in[i++];
            while (i < len && (in[i] == ' ' || in[i] == '\t')) out[o++] = in[i++];
            if (i < len && in[i] == '{') goto braces;
            continue;
        }
        out[o++] = in[i++];
        continue;
    braces: /* a value in braces may hold ';': copy it whole, up to its '}' ("}}" is an escaped '}') */
        out[o++] = in[i++];
        while (i < len) {
            if (in[i] == '}') {
                if (i + 1 < len && in[i + 1] == '}') { out[o++] = in[i++]; out[o++] = in[i++]; continue; }
                out[o++] = in[i++];
                break;
            }
            out[o++] = in[i++];
        }
    }
    out[o] = '\0';
    return out;
}

SQLRETURN SQL_API SQLDriverConnect(SQLHDBC hdbc, SQLHWND hwnd, SQLCHAR *szConnStrIn, SQLSMALLINT cbConnStrIn,
                                   SQLCHAR *szConnStrOut, SQLSMALLINT cbConnStrOutMax, SQLSMALLINT *pcbConnStrOut,
                                   SQLUSMALLINT fDriverCompletion)
{
    driver_connect_fn real = (driver_connect_fn)real_function("SQLDriverConnect", (void *)SQLDriverConnect);
    SQLCHAR *rewritten = NULL;
    SQLRETURN ret;
    if (!real) return SQL_ERROR;
    if (szConnStrIn && (cbConnStrIn == SQL_NTS || cbConnStrIn >= 0)) {
        size_t len = cbConnStrIn == SQL_NTS ? strlen((const char *)szConnStrIn) : (size_t)cbConnStrIn;
        rewritten = (SQLCHAR *)rewrite_dbq((const char *)szConnStrIn, len);
        if (!rewritten) return SQL_ERROR;
    }
    ret = real(hdbc, hwnd, rewritten ? rewritten : szConnStrIn, rewritten ? SQL_NTS : cbConnStrIn, szConnStrOut,
               cbConnStrOutMax, pcbConnStrOut, fDriverCompletion);
    free(rewritten);
    return ret;
}

/* The descriptor fields whose value is a string. */
static int is_string_field(SQLUSMALLINT field)
{
    switch (field) {
    case SQL_COLUMN_NAME: /* ODBC 2 */
    case SQL_DESC_BASE_COLUMN_NAME:
    case SQL_DESC_BASE_TABLE_NAME:
    case SQL_DESC_CATALOG_NAME:
    case SQL_DESC_LABEL:
    case SQL_DESC_LITERAL_PREFIX:
    case SQL_DESC_LITERAL_SUFFIX:
    case SQL_DESC_LOCAL_TYPE_NAME:
    case SQL_DESC_NAME:
    case SQL_DESC_SCHEMA_NAME:
    case SQL_DESC_TABLE_NAME:
    case SQL_DESC_TYPE_NAME:
        return 1;
    default:
        return 0;
    }
}

/* Characters, counted as UTF-16 code units, in the first LEN bytes of the UTF-8 string S (up to a NUL). */
static SQLSMALLINT utf8_length_in_chars(const unsigned char *s, size_t len)
{
    size_t i, n = 0;
    for (i = 0; i < len && s[i]; i++) {
        if ((s[i] & 0xC0) == 0x80) continue; /* continuation byte */
        n += (s[i] >= 0xF0 && s[i] <= 0xF7) ? 2 : 1; /* 4-byte sequences are surrogate pairs in UTF-16 */
    }
    return (SQLSMALLINT)n;
}

SQLRETURN SQL_API SQLColAttribute(SQLHSTMT StatementHandle, SQLUSMALLINT ColumnNumber,
                                  SQLUSMALLINT FieldIdentifier, SQLPOINTER CharacterAttribute,
                                  SQLSMALLINT BufferLength, SQLSMALLINT *StringLength, SQLLEN *NumericAttribute)
{
    col_attribute_fn real = (col_attribute_fn)real_function("SQLColAttribute", (void *)SQLColAttribute);
    SQLRETURN ret;
    if (!real) return SQL_ERROR;
    ret = real(StatementHandle, ColumnNumber, FieldIdentifier, CharacterAttribute, BufferLength, StringLength,
               NumericAttribute);
    if (SQL_SUCCEEDED(ret) && CharacterAttribute && StringLength && BufferLength > 0 && *StringLength >= 0 &&
        is_string_field(FieldIdentifier)) {
        SQLSMALLINT bytes = *StringLength;
        if (bytes < BufferLength) {
            *StringLength = utf8_length_in_chars(CharacterAttribute, (size_t)bytes);
        } else {
            /* truncated: count the whole string from a buffer large enough for it */
            SQLSMALLINT size = bytes < 32767 ? (SQLSMALLINT)(bytes + 1) : 32767, whole_bytes = 0;
            unsigned char *whole = malloc((size_t)size);
            SQLLEN numeric = 0;
            if (whole && SQL_SUCCEEDED(real(StatementHandle, ColumnNumber, FieldIdentifier, whole, size,
                                             &whole_bytes, &numeric)) && whole_bytes >= 0)
                *StringLength = utf8_length_in_chars(whole, (size_t)(whole_bytes < size ? whole_bytes : size - 1));
            free(whole);
        }
    }
    return ret;
}
