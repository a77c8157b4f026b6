/*
 * codepage_odbc.c - the ANSI code page of the Access/Excel ODBC stand-in (accessxls_odbc.c), the driver library
 * that unixODBC loads first under the Access and Excel driver names (build.sh).
 *
 * Mono's System.Data.Odbc makes only W (UTF-16) calls, and SQLite's driver has only ANSI ones, so unixODBC converts
 * every string between UTF-16 and the character set of the locale, as the Windows driver manager converts to the
 * ANSI code page. SQLite keeps text as UTF-8, which is all it understands. Under ja_JP.UTF-8 the two agree. Under
 * ja_JP.SJIS, which run.sh uses so that Mono's Encoding.Default is Shift_JIS as on a Japanese Windows, SQL text
 * would reach SQLite as Shift_JIS: "no such column: 使用目的", or a trail byte 0x5B read as '['. On Windows SQLite's
 * driver converts between the ANSI code page and UTF-8 itself; this layer does the same here, for the calls the
 * programs make: SQL text and catalog names are converted to UTF-8 on the way in, column names and messages back
 * to the locale's character set on the way out. Bytes 0x00-0x7F stay as they are (Shift_JIS is read as code page
 * 932, where 0x5C is '\'). Under a UTF-8 locale it only forwards.
 *
 * How it forwards: as accessxls_odbc.c does with SQLite's driver. It is linked with -Wl,--no-as-needed against
 * the build of accessxls_odbc.c behind it (ACCESSXLS_PATH), so every function not defined here is found there (or
 * in SQLite's driver behind it), and
 * the functions below call that library's through a dlopen() handle of it.
 */
#include <dlfcn.h>
#include <errno.h>
#include <iconv.h>
#include <langinfo.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sql.h>
#include <sqlext.h>

#ifndef ACCESSXLS_PATH
#define ACCESSXLS_PATH "libaccessxls_odbc.so"
#endif

/* The function NAME of the library behind this one, or NULL (with a message on stderr). */
static void *next_function(const char *name, void *self)
{
    static void *handle;
    void *fn;
    if (!handle && !(handle = dlopen(ACCESSXLS_PATH, RTLD_LAZY | RTLD_LOCAL))) {
        fprintf(stderr, "codepage_odbc: cannot load %s: %s\n", ACCESSXLS_PATH, dlerror());
        return NULL;
    }
    fn = dlsym(handle, name);
    if (!fn || fn == self) {
        fprintf(stderr, "codepage_odbc: %s not found in %s\n", name, ACCESSXLS_PATH);
        return NULL;
    }
    return fn;
}

/* The iconv name of the locale's character set, or NULL when it is UTF-8 (nothing to convert). */
static const char *locale_charset(void)
{
    const char *cs = nl_langinfo(CODESET);
    if (!cs || !*cs || !strcasecmp(cs, "UTF-8")) return NULL;
    return strcasecmp(cs, "SHIFT_JIS") ? cs : "WINDOWS-31J";
}

/* The N bytes at IN converted from FROM to TO, as a new NUL-terminated string; a byte that is not converted
   is written as '?'. NULL when there is no memory or no such conversion. */
static char *convert(const char *to, const char *from, const char *in, size_t n)
{
    size_t left = n, room = n * 3 + 1;
    char *out = malloc(room), *ip = (char *)in, *op = out;
    iconv_t cd = iconv_open(to, from);
    if (!out || cd == (iconv_t)-1) {
        free(out);
        if (cd != (iconv_t)-1) iconv_close(cd);
        return NULL;
    }
    room--;
    while (left && iconv(cd, &ip, &left, &op, &room) == (size_t)-1 && errno != E2BIG) {
        *op++ = '?';
        room--;
        ip++;
        left--;
    }
    *op = '\0';
    iconv_close(cd);
    return out;
}

/* The UTF-8 form of the argument S of LEN bytes (or SQL_NTS), to be freed; NULL when S is passed on as it is. */
static SQLCHAR *in_utf8(const SQLCHAR *s, SQLINTEGER len)
{
    const char *cs = locale_charset();
    if (!cs || !s || (len < 0 && len != SQL_NTS)) return NULL;
    return (SQLCHAR *)convert("UTF-8", cs, (const char *)s, len == SQL_NTS ? strlen((const char *)s) : (size_t)len);
}

/* The argument S as the next library gets it: U (its UTF-8 form) when there is one, with the length it has. */
#define ARG(u, s, len) ((u) ? (u) : (s)), ((u) ? SQL_NTS : (len))

/* The UTF-8 string in BUF (SIZE bytes) rewritten in the locale's character set; its new length in bytes, or -1
   when it is left as it is. The result is never longer: each character takes as many bytes or fewer. */
static SQLINTEGER out_locale(SQLCHAR *buf, SQLINTEGER size)
{
    const char *cs = locale_charset();
    char *text;
    size_t n;
    if (!cs || !buf || size <= 0) return -1;
    n = strnlen((const char *)buf, (size_t)size);
    if (!(text = convert(cs, "UTF-8", (const char *)buf, n))) return -1;
    n = strlen(text) < (size_t)size ? strlen(text) : (size_t)size - 1;
    memcpy(buf, text, n);
    buf[n] = '\0';
    free(text);
    return (SQLINTEGER)n;
}

typedef SQLRETURN (SQL_API *text_fn)(SQLHSTMT, SQLCHAR *, SQLINTEGER);

static SQLRETURN with_text(const char *name, void *self, SQLHSTMT hstmt, SQLCHAR *text, SQLINTEGER len)
{
    text_fn next = (text_fn)next_function(name, self);
    SQLCHAR *u = in_utf8(text, len);
    SQLRETURN ret = next ? next(hstmt, ARG(u, text, len)) : SQL_ERROR;
    free(u);
    return ret;
}

SQLRETURN SQL_API SQLExecDirect(SQLHSTMT hstmt, SQLCHAR *text, SQLINTEGER len)
{
    return with_text("SQLExecDirect", (void *)SQLExecDirect, hstmt, text, len);
}

SQLRETURN SQL_API SQLPrepare(SQLHSTMT hstmt, SQLCHAR *text, SQLINTEGER len)
{
    return with_text("SQLPrepare", (void *)SQLPrepare, hstmt, text, len);
}

/* SQLTables, SQLColumns (four names each) and SQLPrimaryKeys (three): the names converted to UTF-8. */
typedef SQLRETURN (SQL_API *names4_fn)(SQLHSTMT, SQLCHAR *, SQLSMALLINT, SQLCHAR *, SQLSMALLINT, SQLCHAR *,
                                       SQLSMALLINT, SQLCHAR *, SQLSMALLINT);
typedef SQLRETURN (SQL_API *names3_fn)(SQLHSTMT, SQLCHAR *, SQLSMALLINT, SQLCHAR *, SQLSMALLINT, SQLCHAR *,
                                       SQLSMALLINT);

static SQLRETURN with_names(const char *name, void *self, SQLHSTMT hstmt, int count, SQLCHAR *s1, SQLSMALLINT l1,
                            SQLCHAR *s2, SQLSMALLINT l2, SQLCHAR *s3, SQLSMALLINT l3, SQLCHAR *s4, SQLSMALLINT l4)
{
    void *next = next_function(name, self);
    SQLCHAR *u1 = in_utf8(s1, l1), *u2 = in_utf8(s2, l2), *u3 = in_utf8(s3, l3), *u4 = in_utf8(s4, l4);
    SQLRETURN ret = !next ? SQL_ERROR
                    : count == 4 ? ((names4_fn)next)(hstmt, ARG(u1, s1, l1), ARG(u2, s2, l2), ARG(u3, s3, l3),
                                                     ARG(u4, s4, l4))
                                 : ((names3_fn)next)(hstmt, ARG(u1, s1, l1), ARG(u2, s2, l2), ARG(u3, s3, l3));
    free(u1);
    free(u2);
    free(u3);
    free(u4);
    return ret;
}

SQLRETURN SQL_API SQLTables(SQLHSTMT hstmt, SQLCHAR *cat, SQLSMALLINT lcat, SQLCHAR *sch, SQLSMALLINT lsch,
                            SQLCHAR *tab, SQLSMALLINT ltab, SQLCHAR *type, SQLSMALLINT ltype)
{
    return with_names("SQLTables", (void *)SQLTables, hstmt, 4, cat, lcat, sch, lsch, tab, ltab, type, ltype);
}

SQLRETURN SQL_API SQLColumns(SQLHSTMT hstmt, SQLCHAR *cat, SQLSMALLINT lcat, SQLCHAR *sch, SQLSMALLINT lsch,
                             SQLCHAR *tab, SQLSMALLINT ltab, SQLCHAR *col, SQLSMALLINT lcol)
{
    return with_names("SQLColumns", (void *)SQLColumns, hstmt, 4, cat, lcat, sch, lsch, tab, ltab, col, lcol);
}

SQLRETURN SQL_API SQLPrimaryKeys(SQLHSTMT hstmt, SQLCHAR *cat, SQLSMALLINT lcat, SQLCHAR *sch, SQLSMALLINT lsch,
                                 SQLCHAR *tab, SQLSMALLINT ltab)
{
    return with_names("SQLPrimaryKeys", (void *)SQLPrimaryKeys, hstmt, 3, cat, lcat, sch, lsch, tab, ltab, NULL, 0);
}

typedef SQLRETURN (SQL_API *describe_col_fn)(SQLHSTMT, SQLUSMALLINT, SQLCHAR *, SQLSMALLINT, SQLSMALLINT *,
                                             SQLSMALLINT *, SQLULEN *, SQLSMALLINT *, SQLSMALLINT *);

SQLRETURN SQL_API SQLDescribeCol(SQLHSTMT hstmt, SQLUSMALLINT col, SQLCHAR *name, SQLSMALLINT size,
                                 SQLSMALLINT *len, SQLSMALLINT *type, SQLULEN *colsize, SQLSMALLINT *digits,
                                 SQLSMALLINT *nullable)
{
    describe_col_fn next = (describe_col_fn)next_function("SQLDescribeCol", (void *)SQLDescribeCol);
    SQLRETURN ret = next ? next(hstmt, col, name, size, len, type, colsize, digits, nullable) : SQL_ERROR;
    SQLINTEGER n;
    if (SQL_SUCCEEDED(ret) && (n = out_locale(name, size)) >= 0 && len && *len < size) *len = (SQLSMALLINT)n;
    return ret;
}

typedef SQLRETURN (SQL_API *col_attribute_fn)(SQLHSTMT, SQLUSMALLINT, SQLUSMALLINT, SQLPOINTER, SQLSMALLINT,
                                              SQLSMALLINT *, SQLLEN *);

/* The name fields (column, label, table). The length that accessxls_odbc.c reports, in characters, stays. */
SQLRETURN SQL_API SQLColAttribute(SQLHSTMT hstmt, SQLUSMALLINT col, SQLUSMALLINT field, SQLPOINTER text,
                                  SQLSMALLINT size, SQLSMALLINT *len, SQLLEN *number)
{
    col_attribute_fn next = (col_attribute_fn)next_function("SQLColAttribute", (void *)SQLColAttribute);
    SQLRETURN ret = next ? next(hstmt, col, field, text, size, len, number) : SQL_ERROR;
    if (SQL_SUCCEEDED(ret) && (field == SQL_COLUMN_NAME || field == SQL_DESC_NAME || field == SQL_DESC_LABEL ||
                               field == SQL_DESC_BASE_COLUMN_NAME || field == SQL_DESC_BASE_TABLE_NAME ||
                               field == SQL_DESC_TABLE_NAME))
        out_locale(text, size);
    return ret;
}

typedef SQLRETURN (SQL_API *diag_rec_fn)(SQLSMALLINT, SQLHANDLE, SQLSMALLINT, SQLCHAR *, SQLINTEGER *, SQLCHAR *,
                                         SQLSMALLINT, SQLSMALLINT *);

SQLRETURN SQL_API SQLGetDiagRec(SQLSMALLINT htype, SQLHANDLE handle, SQLSMALLINT rec, SQLCHAR *state,
                                SQLINTEGER *native, SQLCHAR *msg, SQLSMALLINT size, SQLSMALLINT *len)
{
    diag_rec_fn next = (diag_rec_fn)next_function("SQLGetDiagRec", (void *)SQLGetDiagRec);
    SQLRETURN ret = next ? next(htype, handle, rec, state, native, msg, size, len) : SQL_ERROR;
    SQLINTEGER n;
    if (SQL_SUCCEEDED(ret) && (n = out_locale(msg, size)) >= 0 && len && *len < size) *len = (SQLSMALLINT)n;
    return ret;
}
