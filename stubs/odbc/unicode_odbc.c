/*
 * unicode_odbc.c - the Unicode (W) side of the Access/Excel ODBC stand-in (accessxls_odbc.c): the driver library
 * that unixODBC loads under the Access and Excel driver names (build.sh).
 *
 * Mono's System.Data.Odbc makes only W (UTF-16) calls, and SQLite's driver has only ANSI ones. For such a driver
 * unixODBC 2.3.11 converts every string itself, and not as the drivers on Windows do: SQL text goes to the locale's
 * character set (Shift_JIS under the ja_JP.SJIS locale that run.sh uses), which SQLite, reading only UTF-8, does not
 * understand; and SQLDriverConnectW gives the converted connection string one byte per character, so every
 * non-ASCII character of a DBQ= path is cut to its low byte (Out\履歴一覧.xls named the file "et"). On Windows the
 * driver converts between UTF-16 and the UTF-8 that SQLite keeps; this layer does the same here. It defines the W
 * functions that Mono calls, converts their strings between UTF-16 and UTF-8, and calls the ANSI function of the
 * build of accessxls_odbc.c behind it (ACCESSXLS_PATH), which hands it on to SQLite's driver. As it defines
 * SQLDriverConnectW, unixODBC takes the driver for a Unicode one and calls the W form of every function that has
 * one: each that Mono calls is here (the others, such as SQLFetch or SQLGetData, have no W form and pass through).
 *
 * How it forwards: it is linked with -Wl,--no-as-needed against that build, so every function not defined here is
 * found there (or in SQLite's driver behind it), and the functions below call that library's ANSI functions
 * through a dlopen() handle of it.
 */
#include <dlfcn.h>
#include <iconv.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sql.h>
#include <sqlext.h>

#ifndef ACCESSXLS_PATH
#define ACCESSXLS_PATH "libaccess_odbc.so"
#endif

#define BUF 4096 /* room for a name, a message or a connection string coming back from the ANSI function */

/* The ANSI function NAME of the library behind this one, or NULL (with a message on stderr). */
static void *ansi(const char *name)
{
    static void *handle;
    void *fn;
    if (!handle && !(handle = dlopen(ACCESSXLS_PATH, RTLD_LAZY | RTLD_LOCAL))) {
        fprintf(stderr, "unicode_odbc: cannot load %s: %s\n", ACCESSXLS_PATH, dlerror());
        return NULL;
    }
    if (!(fn = dlsym(handle, name))) fprintf(stderr, "unicode_odbc: %s not found in %s\n", name, ACCESSXLS_PATH);
    return fn;
}

/* next: the ANSI function NAME, taking the arguments of the given types. */
#define NEXT(name, ...) \
    SQLRETURN (SQL_API *next)(__VA_ARGS__) = (SQLRETURN (SQL_API *)(__VA_ARGS__))ansi(name); \
    if (!next) return SQL_ERROR

/* LEN characters (or SQL_NTS) of the UTF-16 string S as a new NUL-terminated UTF-8 string; NULL when S is NULL. */
static SQLCHAR *utf8(const SQLWCHAR *s, SQLINTEGER len)
{
    size_t left, room;
    char *out, *ip = (char *)s, *op;
    iconv_t cd;
    if (!s) return NULL;
    if (len == SQL_NTS) for (len = 0; s[len]; len++) ;
    if (len < 0) len = 0;
    left = (size_t)len * sizeof(SQLWCHAR);
    room = (size_t)len * 3;
    op = out = malloc(room + 1);
    if (!out) return NULL;
    if ((cd = iconv_open("UTF-8", "UTF-16LE")) != (iconv_t)-1) {
        iconv(cd, &ip, &left, &op, &room);
        iconv_close(cd);
    }
    *op = '\0';
    return (SQLCHAR *)out;
}

/* The UTF-8 string S written as UTF-16 into OUT, which holds SIZE characters, cut to fit and NUL-terminated; its
   whole length in characters, as the caller is told even when it was cut. */
static SQLINTEGER utf16(const SQLCHAR *s, SQLWCHAR *out, SQLINTEGER size)
{
    size_t left = strlen((const char *)s), room = left * sizeof(SQLWCHAR);
    char *ip = (char *)s, *all = malloc(room + sizeof(SQLWCHAR)), *op = all;
    SQLINTEGER n = 0;
    iconv_t cd;
    if (!all) return 0;
    if ((cd = iconv_open("UTF-16LE", "UTF-8")) != (iconv_t)-1) {
        iconv(cd, &ip, &left, &op, &room);
        iconv_close(cd);
        n = (SQLINTEGER)((op - all) / sizeof(SQLWCHAR));
    }
    if (out && size > 0) {
        memcpy(out, all, (size_t)(n < size ? n : size - 1) * sizeof(SQLWCHAR));
        out[n < size ? n : size - 1] = 0;
    }
    free(all);
    return n;
}

/* A string argument as the ANSI function gets it: its UTF-8 form, NUL-terminated (SQL_NTS), or NULL. */
#define IN(u) (u), (SQLSMALLINT)((u) ? SQL_NTS : 0)

SQLRETURN SQL_API SQLDriverConnectW(SQLHDBC hdbc, SQLHWND hwnd, SQLWCHAR *in, SQLSMALLINT inlen, SQLWCHAR *out,
                                    SQLSMALLINT outmax, SQLSMALLINT *outlen, SQLUSMALLINT completion)
{
    NEXT("SQLDriverConnect", SQLHDBC, SQLHWND, SQLCHAR *, SQLSMALLINT, SQLCHAR *, SQLSMALLINT, SQLSMALLINT *,
         SQLUSMALLINT);
    SQLCHAR *u = utf8(in, inlen), back[BUF] = "";
    SQLSMALLINT n = 0;
    SQLRETURN ret = next(hdbc, hwnd, IN(u), back, sizeof back, &n, completion);
    free(u);
    n = (SQLSMALLINT)utf16(back, out, outmax);
    if (outlen) *outlen = n;
    return ret;
}

static SQLRETURN with_text(const char *name, SQLHSTMT hstmt, SQLWCHAR *text, SQLINTEGER len)
{
    NEXT(name, SQLHSTMT, SQLCHAR *, SQLINTEGER);
    SQLCHAR *u = utf8(text, len);
    SQLRETURN ret = next(hstmt, u, u ? SQL_NTS : 0);
    free(u);
    return ret;
}

SQLRETURN SQL_API SQLExecDirectW(SQLHSTMT hstmt, SQLWCHAR *text, SQLINTEGER len)
{
    return with_text("SQLExecDirect", hstmt, text, len);
}

SQLRETURN SQL_API SQLPrepareW(SQLHSTMT hstmt, SQLWCHAR *text, SQLINTEGER len)
{
    return with_text("SQLPrepare", hstmt, text, len);
}

/* The catalog functions: up to four names (catalog, schema, table or procedure, column or type) between the
   numbers some of them take first (SQLSpecialColumns) or last (SQLStatistics, SQLSpecialColumns). */
typedef SQLRETURN (SQL_API *names4_fn)(SQLHSTMT, SQLCHAR *, SQLSMALLINT, SQLCHAR *, SQLSMALLINT, SQLCHAR *,
                                       SQLSMALLINT, SQLCHAR *, SQLSMALLINT);
typedef SQLRETURN (SQL_API *names3_fn)(SQLHSTMT, SQLCHAR *, SQLSMALLINT, SQLCHAR *, SQLSMALLINT, SQLCHAR *,
                                       SQLSMALLINT);
typedef SQLRETURN (SQL_API *statistics_fn)(SQLHSTMT, SQLCHAR *, SQLSMALLINT, SQLCHAR *, SQLSMALLINT, SQLCHAR *,
                                           SQLSMALLINT, SQLUSMALLINT, SQLUSMALLINT);
typedef SQLRETURN (SQL_API *special_fn)(SQLHSTMT, SQLUSMALLINT, SQLCHAR *, SQLSMALLINT, SQLCHAR *, SQLSMALLINT,
                                        SQLCHAR *, SQLSMALLINT, SQLUSMALLINT, SQLUSMALLINT);
enum shape { NAMES4, NAMES3, STATISTICS, SPECIAL };

static SQLRETURN with_names(const char *name, enum shape shape, SQLHSTMT hstmt, SQLUSMALLINT first,
                            SQLWCHAR *s1, SQLSMALLINT l1, SQLWCHAR *s2, SQLSMALLINT l2, SQLWCHAR *s3, SQLSMALLINT l3,
                            SQLWCHAR *s4, SQLSMALLINT l4, SQLUSMALLINT a, SQLUSMALLINT b)
{
    void *next = ansi(name);
    SQLCHAR *u1 = utf8(s1, l1), *u2 = utf8(s2, l2), *u3 = utf8(s3, l3), *u4 = utf8(s4, l4);
    SQLRETURN ret = SQL_ERROR;
    if (next) switch (shape) {
        case NAMES4: ret = ((names4_fn)next)(hstmt, IN(u1), IN(u2), IN(u3), IN(u4)); break;
        case NAMES3: ret = ((names3_fn)next)(hstmt, IN(u1), IN(u2), IN(u3)); break;
        case STATISTICS: ret = ((statistics_fn)next)(hstmt, IN(u1), IN(u2), IN(u3), a, b); break;
        case SPECIAL: ret = ((special_fn)next)(hstmt, first, IN(u1), IN(u2), IN(u3), a, b); break;
    }
    free(u1);
    free(u2);
    free(u3);
    free(u4);
    return ret;
}

SQLRETURN SQL_API SQLTablesW(SQLHSTMT hstmt, SQLWCHAR *cat, SQLSMALLINT lcat, SQLWCHAR *sch, SQLSMALLINT lsch,
                             SQLWCHAR *tab, SQLSMALLINT ltab, SQLWCHAR *type, SQLSMALLINT ltype)
{
    return with_names("SQLTables", NAMES4, hstmt, 0, cat, lcat, sch, lsch, tab, ltab, type, ltype, 0, 0);
}

SQLRETURN SQL_API SQLColumnsW(SQLHSTMT hstmt, SQLWCHAR *cat, SQLSMALLINT lcat, SQLWCHAR *sch, SQLSMALLINT lsch,
                              SQLWCHAR *tab, SQLSMALLINT ltab, SQLWCHAR *col, SQLSMALLINT lcol)
{
    return with_names("SQLColumns", NAMES4, hstmt, 0, cat, lcat, sch, lsch, tab, ltab, col, lcol, 0, 0);
}

SQLRETURN SQL_API SQLProcedureColumnsW(SQLHSTMT hstmt, SQLWCHAR *cat, SQLSMALLINT lcat, SQLWCHAR *sch,
                                       SQLSMALLINT lsch, SQLWCHAR *proc, SQLSMALLINT lproc, SQLWCHAR *col,
                                       SQLSMALLINT lcol)
{
    return with_names("SQLProcedureColumns", NAMES4, hstmt, 0, cat, lcat, sch, lsch, proc, lproc, col, lcol, 0, 0);
}

SQLRETURN SQL_API SQLPrimaryKeysW(SQLHSTMT hstmt, SQLWCHAR *cat, SQLSMALLINT lcat, SQLWCHAR *sch, SQLSMALLINT lsch,
                                  SQLWCHAR *tab, SQLSMALLINT ltab)
{
    return with_names("SQLPrimaryKeys", NAMES3, hstmt, 0, cat, lcat, sch, lsch, tab, ltab, NULL, 0, 0, 0);
}

SQLRETURN SQL_API SQLProceduresW(SQLHSTMT hstmt, SQLWCHAR *cat, SQLSMALLINT lcat, SQLWCHAR *sch, SQLSMALLINT lsch,
                                 SQLWCHAR *proc, SQLSMALLINT lproc)
{
    return with_names("SQLProcedures", NAMES3, hstmt, 0, cat, lcat, sch, lsch, proc, lproc, NULL, 0, 0, 0);
}

SQLRETURN SQL_API SQLStatisticsW(SQLHSTMT hstmt, SQLWCHAR *cat, SQLSMALLINT lcat, SQLWCHAR *sch, SQLSMALLINT lsch,
                                 SQLWCHAR *tab, SQLSMALLINT ltab, SQLUSMALLINT unique, SQLUSMALLINT reserved)
{
    return with_names("SQLStatistics", STATISTICS, hstmt, 0, cat, lcat, sch, lsch, tab, ltab, NULL, 0, unique,
                      reserved);
}

SQLRETURN SQL_API SQLSpecialColumnsW(SQLHSTMT hstmt, SQLUSMALLINT idtype, SQLWCHAR *cat, SQLSMALLINT lcat,
                                     SQLWCHAR *sch, SQLSMALLINT lsch, SQLWCHAR *tab, SQLSMALLINT ltab,
                                     SQLUSMALLINT scope, SQLUSMALLINT nullable)
{
    return with_names("SQLSpecialColumns", SPECIAL, hstmt, idtype, cat, lcat, sch, lsch, tab, ltab, NULL, 0, scope,
                      nullable);
}

SQLRETURN SQL_API SQLDescribeColW(SQLHSTMT hstmt, SQLUSMALLINT col, SQLWCHAR *name, SQLSMALLINT size,
                                  SQLSMALLINT *len, SQLSMALLINT *type, SQLULEN *colsize, SQLSMALLINT *digits,
                                  SQLSMALLINT *nullable)
{
    NEXT("SQLDescribeCol", SQLHSTMT, SQLUSMALLINT, SQLCHAR *, SQLSMALLINT, SQLSMALLINT *, SQLSMALLINT *, SQLULEN *,
         SQLSMALLINT *, SQLSMALLINT *);
    SQLCHAR back[BUF] = "";
    SQLSMALLINT n;
    SQLRETURN ret = next(hstmt, col, back, sizeof back, &n, type, colsize, digits, nullable);
    n = (SQLSMALLINT)utf16(back, name, size);
    if (len) *len = n;
    return ret;
}

/* The fields of a column or descriptor record whose value is a string, not a number. */
static int string_field(SQLUSMALLINT field)
{
    switch (field) {
    case SQL_COLUMN_NAME: case SQL_DESC_NAME: case SQL_DESC_LABEL: case SQL_DESC_BASE_COLUMN_NAME:
    case SQL_DESC_BASE_TABLE_NAME: case SQL_DESC_TABLE_NAME: case SQL_DESC_SCHEMA_NAME: case SQL_DESC_CATALOG_NAME:
    case SQL_DESC_TYPE_NAME: case SQL_DESC_LOCAL_TYPE_NAME: case SQL_DESC_LITERAL_PREFIX:
    case SQL_DESC_LITERAL_SUFFIX:
        return 1;
    }
    return 0;
}

/* A string value that the ANSI function wrote into BACK, written as UTF-16 into OUT of SIZE bytes; LEN gets its
   length in bytes, as the W functions that take a length in bytes report it. */
static void string_back(SQLRETURN ret, SQLCHAR *back, SQLPOINTER out, SQLINTEGER size, void *len, int len_is_short)
{
    SQLINTEGER n;
    if (!SQL_SUCCEEDED(ret)) return;
    n = utf16(back, (SQLWCHAR *)out, size / (SQLINTEGER)sizeof(SQLWCHAR)) * (SQLINTEGER)sizeof(SQLWCHAR);
    if (len && len_is_short) *(SQLSMALLINT *)len = (SQLSMALLINT)n;
    else if (len) *(SQLINTEGER *)len = n;
}

SQLRETURN SQL_API SQLColAttributeW(SQLHSTMT hstmt, SQLUSMALLINT col, SQLUSMALLINT field, SQLPOINTER text,
                                   SQLSMALLINT size, SQLSMALLINT *len, SQLLEN *number)
{
    NEXT("SQLColAttribute", SQLHSTMT, SQLUSMALLINT, SQLUSMALLINT, SQLPOINTER, SQLSMALLINT, SQLSMALLINT *, SQLLEN *);
    SQLCHAR back[BUF] = "";
    SQLRETURN ret;
    if (!string_field(field)) return next(hstmt, col, field, text, size, len, number);
    ret = next(hstmt, col, field, back, sizeof back, NULL, number);
    string_back(ret, back, text, size, len, 1);
    return ret;
}

SQLRETURN SQL_API SQLGetDescFieldW(SQLHDESC hdesc, SQLSMALLINT rec, SQLSMALLINT field, SQLPOINTER value,
                                   SQLINTEGER size, SQLINTEGER *len)
{
    NEXT("SQLGetDescField", SQLHDESC, SQLSMALLINT, SQLSMALLINT, SQLPOINTER, SQLINTEGER, SQLINTEGER *);
    SQLCHAR back[BUF] = "";
    SQLRETURN ret;
    if (!string_field((SQLUSMALLINT)field)) return next(hdesc, rec, field, value, size, len);
    ret = next(hdesc, rec, field, back, sizeof back, NULL);
    string_back(ret, back, value, size, len, 0);
    return ret;
}

SQLRETURN SQL_API SQLSetDescFieldW(SQLHDESC hdesc, SQLSMALLINT rec, SQLSMALLINT field, SQLPOINTER value,
                                   SQLINTEGER len)
{
    NEXT("SQLSetDescField", SQLHDESC, SQLSMALLINT, SQLSMALLINT, SQLPOINTER, SQLINTEGER);
    SQLCHAR *u;
    SQLRETURN ret;
    if (!string_field((SQLUSMALLINT)field) || !value) return next(hdesc, rec, field, value, len);
    u = utf8(value, len < 0 ? SQL_NTS : len / (SQLINTEGER)sizeof(SQLWCHAR));
    ret = next(hdesc, rec, field, u, SQL_NTS);
    free(u);
    return ret;
}

SQLRETURN SQL_API SQLGetDiagRecW(SQLSMALLINT htype, SQLHANDLE handle, SQLSMALLINT rec, SQLWCHAR *state,
                                 SQLINTEGER *native, SQLWCHAR *msg, SQLSMALLINT size, SQLSMALLINT *len)
{
    NEXT("SQLGetDiagRec", SQLSMALLINT, SQLHANDLE, SQLSMALLINT, SQLCHAR *, SQLINTEGER *, SQLCHAR *, SQLSMALLINT,
         SQLSMALLINT *);
    SQLCHAR st[6] = "", back[BUF] = "";
    SQLSMALLINT n;
    SQLRETURN ret = next(htype, handle, rec, st, native, back, sizeof back, &n);
    if (!SQL_SUCCEEDED(ret)) return ret;
    if (state) utf16(st, state, 6);
    n = (SQLSMALLINT)utf16(back, msg, size);
    if (len) *len = n;
    return ret;
}

SQLRETURN SQL_API SQLGetDiagFieldW(SQLSMALLINT htype, SQLHANDLE handle, SQLSMALLINT rec, SQLSMALLINT id,
                                   SQLPOINTER info, SQLSMALLINT size, SQLSMALLINT *len)
{
    NEXT("SQLGetDiagField", SQLSMALLINT, SQLHANDLE, SQLSMALLINT, SQLSMALLINT, SQLPOINTER, SQLSMALLINT, SQLSMALLINT *);
    SQLCHAR back[BUF] = "";
    SQLRETURN ret;
    switch (id) {
    case SQL_DIAG_SQLSTATE: case SQL_DIAG_MESSAGE_TEXT: case SQL_DIAG_CLASS_ORIGIN: case SQL_DIAG_SUBCLASS_ORIGIN:
    case SQL_DIAG_CONNECTION_NAME: case SQL_DIAG_SERVER_NAME: case SQL_DIAG_DYNAMIC_FUNCTION:
        ret = next(htype, handle, rec, id, back, sizeof back, NULL);
        string_back(ret, back, info, size, len, 1);
        return ret;
    }
    return next(htype, handle, rec, id, info, size, len);
}

SQLRETURN SQL_API SQLGetInfoW(SQLHDBC hdbc, SQLUSMALLINT type, SQLPOINTER value, SQLSMALLINT size, SQLSMALLINT *len)
{
    NEXT("SQLGetInfo", SQLHDBC, SQLUSMALLINT, SQLPOINTER, SQLSMALLINT, SQLSMALLINT *);
    SQLCHAR back[BUF] = "";
    SQLRETURN ret;
    switch (type) { /* the information types whose value is a string */
    case SQL_ACCESSIBLE_PROCEDURES: case SQL_ACCESSIBLE_TABLES: case SQL_CATALOG_NAME: case SQL_CATALOG_NAME_SEPARATOR:
    case SQL_CATALOG_TERM: case SQL_COLLATION_SEQ: case SQL_COLUMN_ALIAS: case SQL_DATA_SOURCE_NAME:
    case SQL_DATA_SOURCE_READ_ONLY: case SQL_DATABASE_NAME: case SQL_DBMS_NAME: case SQL_DBMS_VER:
    case SQL_DESCRIBE_PARAMETER: case SQL_DM_VER: case SQL_DRIVER_NAME: case SQL_DRIVER_ODBC_VER: case SQL_DRIVER_VER:
    case SQL_EXPRESSIONS_IN_ORDERBY: case SQL_IDENTIFIER_QUOTE_CHAR: case SQL_INTEGRITY: case SQL_KEYWORDS:
    case SQL_LIKE_ESCAPE_CLAUSE: case SQL_MAX_ROW_SIZE_INCLUDES_LONG: case SQL_MULT_RESULT_SETS:
    case SQL_MULTIPLE_ACTIVE_TXN: case SQL_NEED_LONG_DATA_LEN: case SQL_ODBC_VER: case SQL_ORDER_BY_COLUMNS_IN_SELECT:
    case SQL_PROCEDURE_TERM: case SQL_PROCEDURES: case SQL_ROW_UPDATES: case SQL_SCHEMA_TERM:
    case SQL_SEARCH_PATTERN_ESCAPE: case SQL_SERVER_NAME: case SQL_SPECIAL_CHARACTERS: case SQL_TABLE_TERM:
    case SQL_USER_NAME: case SQL_XOPEN_CLI_YEAR:
        ret = next(hdbc, type, back, sizeof back, NULL);
        string_back(ret, back, value, size, len, 1);
        return ret;
    }
    return next(hdbc, type, value, size, len);
}

/* The connection attributes whose value is a string. */
static int string_attribute(SQLINTEGER attr)
{
    return attr == SQL_ATTR_CURRENT_CATALOG || attr == SQL_ATTR_TRACEFILE || attr == SQL_ATTR_TRANSLATE_LIB;
}

SQLRETURN SQL_API SQLGetConnectAttrW(SQLHDBC hdbc, SQLINTEGER attr, SQLPOINTER value, SQLINTEGER size,
                                     SQLINTEGER *len)
{
    NEXT("SQLGetConnectAttr", SQLHDBC, SQLINTEGER, SQLPOINTER, SQLINTEGER, SQLINTEGER *);
    SQLCHAR back[BUF] = "";
    SQLRETURN ret;
    if (!string_attribute(attr)) return next(hdbc, attr, value, size, len);
    ret = next(hdbc, attr, back, sizeof back, NULL);
    string_back(ret, back, value, size, len, 0);
    return ret;
}

SQLRETURN SQL_API SQLSetConnectAttrW(SQLHDBC hdbc, SQLINTEGER attr, SQLPOINTER value, SQLINTEGER len)
{
    NEXT("SQLSetConnectAttr", SQLHDBC, SQLINTEGER, SQLPOINTER, SQLINTEGER);
    SQLCHAR *u;
    SQLRETURN ret;
    if (!string_attribute(attr) || !value) return next(hdbc, attr, value, len);
    u = utf8(value, len < 0 ? SQL_NTS : len / (SQLINTEGER)sizeof(SQLWCHAR));
    ret = next(hdbc, attr, u, SQL_NTS);
    free(u);
    return ret;
}

/* No statement attribute is a string. */
SQLRETURN SQL_API SQLGetStmtAttrW(SQLHSTMT hstmt, SQLINTEGER attr, SQLPOINTER value, SQLINTEGER size,
                                  SQLINTEGER *len)
{
    NEXT("SQLGetStmtAttr", SQLHSTMT, SQLINTEGER, SQLPOINTER, SQLINTEGER, SQLINTEGER *);
    return next(hstmt, attr, value, size, len);
}

SQLRETURN SQL_API SQLSetStmtAttrW(SQLHSTMT hstmt, SQLINTEGER attr, SQLPOINTER value, SQLINTEGER len)
{
    NEXT("SQLSetStmtAttr", SQLHSTMT, SQLINTEGER, SQLPOINTER, SQLINTEGER);
    return next(hstmt, attr, value, len);
}
