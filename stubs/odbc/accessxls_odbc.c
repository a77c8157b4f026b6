/*
 * accessxls_odbc.c - a stand-in for the Microsoft Access and Excel ODBC drivers on Linux/Mono.
 *
 * There are no Access (*.mdb, *.accdb) or Excel (*.xls, *.xlsx, ...) ODBC drivers for Linux. This tiny ODBC driver
 * is registered under their names (see build.sh, which builds it twice, libaccess_odbc.so for the Access names and
 * libexcel_odbc.so, with STANDIN_EXCEL=1, for the Excel names, and writes odbcinst.ini) and forwards every call to
 * SQLite's ODBC driver (Debian package libsqliteodbc, libsqlite3odbc.so). So an ".mdb", ".xls" or ".xlsx" file named
 * in DBQ= is an SQLite database file, not a real Access or Excel file, and SQL that only Access or Excel understands
 * (SELECT TOP n, Format(), Nz(), #2024/01/31#, [Sheet1$A1:B9] ranges, ...) fails with SQLite's error.
 *
 * How it forwards: the library is linked with -Wl,--no-as-needed against libsqlite3odbc.so, so that library is a
 * DT_NEEDED dependency. unixODBC's driver manager loads a driver with lt_dlopen() and looks each ODBC function up
 * with lt_dlsym() on that handle; dlsym() on a handle searches the library and then its dependencies, so every
 * function not defined here is SQLite's own. Only these are defined here:
 *
 *   SQLDriverConnect  rewrites the keyword DBQ= (any case, at the start or after ';') to Database=, the only
 *                     keyword SQLite's driver knows for the file, with each '\' of its value made a '/' (the
 *                     programs join Windows paths with '\'), then calls SQLite's SQLDriverConnect. Under the Access
 *                     names it adds NoCreat=1: as with the real driver, a missing database file is an error (the
 *                     DAO/ADOX stand-ins create databases). Under the Excel names a missing workbook is created.
 *   SQLExecDirect,    rewrite the SQL first (rewrite_sql):
 *   SQLPrepare        - Access's reference to another database, [MS Access; DATABASE=path;].Table, becomes
 *                       fsql_extN.Table, with that file ATTACHed to the connection as fsql_extN first; what an
 *                       earlier statement attached is detached before each statement, for SQLite would find a
 *                       table this database lacks there (DROP TABLE T dropped the source's T);
 *                     - Access's SELECT ... INTO Target FROM ... becomes CREATE TABLE Target AS SELECT ... FROM ...;
 *                     - under the Excel names, a sheet [X$] is the table X, as the Excel driver takes `X` and
 *                       `[X$]` for the same sheet;
 *                     - in CREATE and ALTER, the type memo is written `memo text`: SQLite gives a column typed
 *                       memo numeric affinity, so a text such as 0012 would be kept as the number 12.
 *   SQLTables         under the Excel names, lists every sheet as X$, as the Excel driver does.
 *   SQLGetData        in the result of SQLColumns, a text column declared without a size (TEXT, memo, ...), for
 *                     which SQLite's driver reports COLUMN_SIZE 0, gets the size the Access driver reports for a
 *                     long text (LONG_TEXT_SIZE).
 *
 * No W (Unicode) function is defined here: Mono makes only W calls, which unicode_odbc.c, the library unixODBC
 * loads in front of this one, converts to UTF-8 and hands to the ANSI functions, that is, the ones above. build.sh
 * refuses to build if SQLite's driver ever exports a W function.
 *
 * The real functions are taken from a dlopen() handle of libsqlite3odbc.so (already loaded as our dependency, so
 * the same copy), never from the global scope, where unixODBC's own SQLDriverConnect could be found instead.
 */
#include <dlfcn.h>
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>
#include <sql.h>
#include <sqlext.h>
#include <sqlucode.h>

#ifndef SQLITEODBC_PATH
#define SQLITEODBC_PATH "/usr/lib/x86_64-linux-gnu/odbc/libsqlite3odbc.so"
#endif
#ifndef STANDIN_EXCEL
#define STANDIN_EXCEL 0 /* 1: the build for the Excel driver names */
#endif
#define LONG_TEXT_SIZE 1073741823 /* COLUMN_SIZE of a long text (memo) column in the Access driver */
#define MAX_ATTACH 8              /* other databases one statement may name */

typedef SQLRETURN (SQL_API *driver_connect_fn)(SQLHDBC, SQLHWND, SQLCHAR *, SQLSMALLINT, SQLCHAR *, SQLSMALLINT,
                                               SQLSMALLINT *, SQLUSMALLINT);
typedef SQLRETURN (SQL_API *exec_fn)(SQLHSTMT, SQLCHAR *, SQLINTEGER); /* SQLExecDirect, SQLPrepare */
typedef SQLRETURN (SQL_API *get_data_fn)(SQLHSTMT, SQLUSMALLINT, SQLSMALLINT, SQLPOINTER, SQLLEN, SQLLEN *);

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

/* SQLite's own FN, for the functions this file does not define (the global one would be unixODBC's). */
#define REAL(fn) ((__typeof__(&fn))real_function(#fn, NULL))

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
 * or after ';') written as Database=value, each '\\' of the value as '/'. SQLite's driver takes keys and values
 * literally, so the spaces around that keyword and around its value are dropped. Values in braces, {...;...}, are
 * copied whole. Under the Access names, NoCreat=1 is added at the end.
 */
static char *rewrite_dbq(const char *in, size_t len)
{
    char *out = malloc(len * 2 + 32); /* each "DBQ=" (4 bytes) grows by 5; ";NoCreat=1" */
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
                    in_dbq = 1;
                    if (i < len && in[i] == '{') goto braces;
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
        out[o++] = in_dbq && in[i] == '\\' ? '/' : in[i];
        i++;
        continue;
    braces: /* a value in braces may hold ';': copy it whole, up to its '}' ("}}" is an escaped '}') */
        out[o++] = in[i++];
        while (i < len) {
            if (in[i] == '}') {
                if (i + 1 < len && in[i + 1] == '}') { out[o++] = in[i++]; out[o++] = in[i++]; continue; }
                out[o++] = in[i++];
                break;
            }
            out[o++] = in_dbq && in[i] == '\\' ? '/' : in[i];
            i++;
        }
        in_dbq = 0;
    }
    if (!STANDIN_EXCEL) {
        if (o > 0 && out[o - 1] != ';') out[o++] = ';';
        memcpy(out + o, "NoCreat=1", 9);
        o += 9;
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

/* The index just past the token at S[I]: a quoted name or string ('...', "...", `...`, [...]) or one character. */
static size_t token_end(const char *s, size_t i, size_t len)
{
    char close = s[i] == '[' ? ']' : s[i];
    if (close != '\'' && close != '"' && close != '`' && close != ']') return i + 1;
    for (i++; i < len; i++) {
        if (s[i] != close) continue;
        if (close != ']' && i + 1 < len && s[i + 1] == close) { i++; continue; } /* '' inside '...' */
        return i + 1;
    }
    return len;
}

/* Whether the word WORD (upper case) stands at S[I], not as part of a longer name. */
static int word_at(const char *s, size_t i, size_t len, const char *word)
{
    size_t n = strlen(word);
    if (i > 0 && (isalnum((unsigned char)s[i - 1]) || s[i - 1] == '_' || (s[i - 1] & 0x80))) return 0;
    if (len - i < n || !ieq_prefix(s + i, word)) return 0;
    return i + n == len || !(isalnum((unsigned char)s[i + n]) || s[i + n] == '_' || (s[i + n] & 0x80));
}

/*
 * A copy of the SQL text IN (LEN bytes) as SQLite takes it (see the top of this file). Each other database named
 * by [MS Access; DATABASE=path;] is written as fsql_extN and its path (with '/' for '\') put in PATHS[N-1].
 */
static char *rewrite_sql(const char *in, size_t len, char **paths, int *npaths)
{
    char *out = malloc(len * 3 + 32), *sql, *p;
    size_t i = 0, o = 0, n, into = 0, target = 0, target_end = 0, start, k;
    int depth = 0, ddl;
    if (!out) return NULL;
    for (start = 0; start < len && isspace((unsigned char)in[start]); start++) ;
    ddl = word_at(in, start, len, "CREATE") || word_at(in, start, len, "ALTER");
    while (i < len) {
        n = token_end(in, i, len) - i;
        if (ddl && word_at(in, i, len, "MEMO")) { /* the type memo (not a column named memo): a text */
            for (k = i + 4; k < len && isspace((unsigned char)in[k]); k++) ;
            if (k == len || in[k] == ',' || in[k] == ')' || word_at(in, k, len, "NULL") || word_at(in, k, len, "NOT") ||
                word_at(in, k, len, "DEFAULT") || word_at(in, k, len, "PRIMARY") || word_at(in, k, len, "UNIQUE")) {
                o += (size_t)sprintf(out + o, "%.4s text", in + i);
                i += 4;
                continue;
            }
        }
        if (in[i] == '[' && n > 11 && ieq_prefix(in + i + 1, "MS ACCESS;") && *npaths < MAX_ATTACH) {
            const char *db = in + i + 11, *end = in + i + n - 1, *v;
            while (db < end && !ieq_prefix(db, "DATABASE=")) db++;
            if (db < end) {
                for (v = db += 9; v < end && *v != ';'; v++) ;
                while (db < v && *db == ' ') db++;
                while (v > db && v[-1] == ' ') v--;
                paths[*npaths] = p = strndup(db, (size_t)(v - db));
                for (; p && *p; p++) if (*p == '\\') *p = '/';
                (*npaths)++;
                o += (size_t)sprintf(out + o, "fsql_ext%d", *npaths);
                i += n;
                continue;
            }
        }
        if (STANDIN_EXCEL && in[i] == '[' && n > 3 && in[i + n - 2] == '$') { /* [X$] -> [X] */
            memcpy(out + o, in + i, n - 2);
            o += n - 2;
            out[o++] = ']';
            i += n;
            continue;
        }
        if (in[i] == '(') depth++;
        if (in[i] == ')') depth--;
        if (depth == 0 && !into && word_at(in, i, len, "INTO")) into = o;
        memcpy(out + o, in + i, n);
        o += n;
        i += n;
    }
    out[o] = '\0';
    /* SELECT ... INTO Target ... -> CREATE TABLE Target AS SELECT ... (an INSERT INTO starts with INSERT) */
    for (start = 0; start < o && isspace((unsigned char)out[start]); start++) ;
    if (!into || !word_at(out, start, o, "SELECT")) return out;
    for (target = into + 4; target < o && isspace((unsigned char)out[target]); target++) ;
    for (target_end = target; target_end < o && !isspace((unsigned char)out[target_end]) && out[target_end] != '(';)
        target_end = token_end(out, target_end, o);
    sql = malloc(o + 32);
    if (sql) sprintf(sql, "CREATE TABLE %.*s AS %.*s%s", (int)(target_end - target), out + target,
                     (int)(into - start), out + start, out + target_end);
    free(out);
    return sql;
}

static int attached_max; /* the highest N of an fsql_extN attached so far, on any connection */

/* Detaches fsql_ext1 ... fsql_ext<attached_max> from STMT's connection (where one is not attached, that fails). */
static void detach_all(SQLHSTMT stmt)
{
    exec_fn real = (exec_fn)real_function("SQLExecDirect", NULL);
    char sql[64];
    int n;
    for (n = 1; n <= attached_max; n++) {
        sprintf(sql, "DETACH DATABASE fsql_ext%d", n);
        real(stmt, (SQLCHAR *)sql, SQL_NTS);
        REAL(SQLFreeStmt)(stmt, SQL_CLOSE);
    }
}

/* Attaches the database file PATH to STMT's connection as fsql_extN. */
static SQLRETURN attach(SQLHSTMT stmt, int n, char *path)
{
    exec_fn real = (exec_fn)real_function("SQLExecDirect", NULL);
    char sql[64];
    SQLLEN ind = SQL_NTS;
    SQLRETURN ret;
    if (access(path, F_OK) != 0) return SQL_SUCCESS; /* a missing file is not created: the statement fails */
    if (n > attached_max) attached_max = n;
    sprintf(sql, "ATTACH DATABASE ? AS fsql_ext%d", n);
    REAL(SQLBindParameter)(stmt, 1, SQL_PARAM_INPUT, SQL_C_CHAR, SQL_VARCHAR, strlen(path), 0, path, 0, &ind);
    ret = real(stmt, (SQLCHAR *)sql, SQL_NTS);
    REAL(SQLFreeStmt)(stmt, SQL_RESET_PARAMS);
    REAL(SQLFreeStmt)(stmt, SQL_CLOSE);
    return ret;
}

/* SQLExecDirect or SQLPrepare (NAME, SELF) of the rewritten SQL, after attaching the other databases it names. */
static SQLRETURN run_rewritten(const char *name, void *self, SQLHSTMT stmt, SQLCHAR *sql, SQLINTEGER len)
{
    exec_fn real = (exec_fn)real_function(name, self);
    char *paths[MAX_ATTACH], *rewritten;
    int npaths = 0, k;
    SQLRETURN ret = SQL_SUCCESS;
    if (!real) return SQL_ERROR;
    if (!sql || (len != SQL_NTS && len < 0)) return real(stmt, sql, len);
    rewritten = rewrite_sql((const char *)sql, len == SQL_NTS ? strlen((const char *)sql) : (size_t)len, paths, &npaths);
    if (!rewritten) return SQL_ERROR;
    detach_all(stmt);
    for (k = 0; k < npaths && SQL_SUCCEEDED(ret); k++)
        ret = paths[k] ? attach(stmt, k + 1, paths[k]) : SQL_ERROR;
    if (SQL_SUCCEEDED(ret)) ret = real(stmt, (SQLCHAR *)rewritten, SQL_NTS);
    for (k = 0; k < npaths; k++) free(paths[k]);
    free(rewritten);
    return ret;
}

SQLRETURN SQL_API SQLExecDirect(SQLHSTMT stmt, SQLCHAR *sql, SQLINTEGER len)
{
    return run_rewritten("SQLExecDirect", (void *)SQLExecDirect, stmt, sql, len);
}

SQLRETURN SQL_API SQLPrepare(SQLHSTMT stmt, SQLCHAR *sql, SQLINTEGER len)
{
    return run_rewritten("SQLPrepare", (void *)SQLPrepare, stmt, sql, len);
}

#if STANDIN_EXCEL
/* Every sheet, as X$, in the order they were made (the program asks for all tables: the arguments are not used). */
SQLRETURN SQL_API SQLTables(SQLHSTMT stmt, SQLCHAR *catalog, SQLSMALLINT catalog_len, SQLCHAR *schema,
                            SQLSMALLINT schema_len, SQLCHAR *table, SQLSMALLINT table_len, SQLCHAR *type,
                            SQLSMALLINT type_len)
{
    exec_fn real = (exec_fn)real_function("SQLExecDirect", (void *)SQLExecDirect);
    (void)catalog, (void)catalog_len, (void)schema, (void)schema_len, (void)table, (void)table_len, (void)type,
        (void)type_len;
    if (!real) return SQL_ERROR;
    return real(stmt, (SQLCHAR *)"SELECT NULL AS TABLE_CAT, NULL AS TABLE_SCHEM, name || '$' AS TABLE_NAME, "
                                 "'TABLE' AS TABLE_TYPE, NULL AS REMARKS FROM sqlite_master "
                                 "WHERE type = 'table' AND name NOT LIKE 'sqlite%'", SQL_NTS);
}
#endif

/* Whether column COL of STMT's result is named NAME. */
static int column_named(SQLHSTMT stmt, SQLUSMALLINT col, const char *name)
{
    SQLCHAR buf[32];
    SQLSMALLINT n = 0, type, digits, nullable;
    SQLULEN size;
    return SQL_SUCCEEDED(REAL(SQLDescribeCol)(stmt, col, buf, sizeof buf, &n, &type, &size, &digits, &nullable)) &&
           strcmp((char *)buf, name) == 0;
}

SQLRETURN SQL_API SQLGetData(SQLHSTMT stmt, SQLUSMALLINT col, SQLSMALLINT type, SQLPOINTER value, SQLLEN size,
                             SQLLEN *ind)
{
    get_data_fn real = (get_data_fn)real_function("SQLGetData", (void *)SQLGetData);
    SQLRETURN ret;
    SQLSMALLINT data_type = 0;
    SQLLEN data_ind = 0;
    if (!real) return SQL_ERROR;
    ret = real(stmt, col, type, value, size, ind);
    /* COLUMN_SIZE (ODBC 2: PRECISION) 0 of a text column in a result of SQLColumns */
    if (col == 7 && SQL_SUCCEEDED(ret) && value && (type == SQL_C_SLONG || type == SQL_C_LONG) &&
        *(SQLINTEGER *)value == 0 && (!ind || *ind != SQL_NULL_DATA) && column_named(stmt, 5, "DATA_TYPE") &&
        (column_named(stmt, 7, "COLUMN_SIZE") || column_named(stmt, 7, "PRECISION")) &&
        SQL_SUCCEEDED(real(stmt, 5, SQL_C_SSHORT, &data_type, 0, &data_ind))) {
        switch (data_type) {
        case SQL_CHAR: case SQL_VARCHAR: case SQL_LONGVARCHAR: case SQL_WCHAR: case SQL_WVARCHAR: case SQL_WLONGVARCHAR:
            *(SQLINTEGER *)value = LONG_TEXT_SIZE;
        }
    }
    return ret;
}
