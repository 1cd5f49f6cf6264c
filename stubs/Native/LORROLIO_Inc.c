/* Stand-in for the maker's LORROLIO_Inc.dll. GenMod(base, update, output) builds the next version
 * of a catalogue from the installed one and an update file. The maker's update format is not to be
 * had; here catalogues are SQLite files (as under the Jet stand-in) and an update file is an SQLite
 * file holding the new and changed rows of the catalogue's tables: output is a copy of base with
 * those rows written over it. Anything else fails plainly (returns false, leaves no output).
 * Uses the system's libsqlite3 through dlopen. Built with gcc and mapped by a Mono dllmap. */
#include <dlfcn.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

typedef int (*callback)(void *, int, char **, char **);
static int (*s_open)(const char *, void **);
static int (*s_exec)(void *, const char *, callback, void *, char **);
static int (*s_close)(void *);

static void slashes(char *s) { for (; *s; s++) if (*s == '\\') *s = '/'; }

/* Appends to *sql the statements that merge one table of the update, names quoted SQLite's way. */
static int merge_table(void *arg, int n, char **val, char **col)
{
    char **sql = arg, q[1024];
    size_t j = 0;
    for (const char *c = val[0]; *c && j < sizeof q - 2; c++) { if (*c == '"') q[j++] = '"'; q[j++] = *c; }
    q[j] = 0;
    *sql = realloc(*sql, strlen(*sql) + 3 * strlen(q) + 160);
    sprintf(*sql + strlen(*sql), "CREATE TABLE IF NOT EXISTS main.\"%s\" AS SELECT * FROM upd.\"%s\" WHERE 0;"
            "INSERT OR REPLACE INTO main.\"%s\" SELECT * FROM upd.\"%s\";", q, q, q, q);
    return 0;
}

static int copy(const char *from, const char *to)
{
    char buf[65536];
    size_t n;
    int ok = 1;
    FILE *in = fopen(from, "rb"), *out;
    if (in == NULL) return 0;
    if ((out = fopen(to, "wb")) == NULL) { fclose(in); return 0; }
    while ((n = fread(buf, 1, sizeof buf, in)) > 0) ok &= fwrite(buf, 1, n, out) == n;
    fclose(in);
    return (fclose(out) == 0) & ok;
}

int GenMod(const char *base, const char *update, const char *output)
{
    char b[4096], u[4096], o[4096], attach[8300], *sql = calloc(1, 1);
    void *lib = dlopen("libsqlite3.so.0", RTLD_NOW), *db = NULL;
    int ok = 0;
    size_t j = 0;
    snprintf(b, sizeof b, "%s", base); snprintf(u, sizeof u, "%s", update); snprintf(o, sizeof o, "%s", output);
    slashes(b); slashes(u); slashes(o);
    strcpy(attach, "ATTACH DATABASE '");
    if (lib != NULL) {
        s_open = dlsym(lib, "sqlite3_open"); s_exec = dlsym(lib, "sqlite3_exec"); s_close = dlsym(lib, "sqlite3_close");
    }
    if (lib != NULL && s_open && s_exec && s_close && copy(b, o) && s_open(o, &db) == 0) {
        j = strlen(attach);
        for (const char *c = u; *c && j < sizeof attach - 16; c++) { if (*c == '\'') attach[j++] = '\''; attach[j++] = *c; }
        strcpy(attach + j, "' AS upd");
        ok = s_exec(db, attach, NULL, NULL, NULL) == 0
          && s_exec(db, "SELECT name FROM upd.sqlite_master WHERE type = 'table'", merge_table, &sql, NULL) == 0
          && (sql = realloc(sql, strlen(sql) + 16)) != NULL && strcat(sql, "COMMIT;")
          && s_exec(db, "BEGIN;", NULL, NULL, NULL) == 0 && s_exec(db, sql, NULL, NULL, NULL) == 0;
    }
    if (db != NULL) s_close(db);
    if (!ok) remove(o);
    free(sql);
    return ok;
}
