/* Stand-in for the maker's FTP_LORROLIO.dll (an FTP client holding one session).
 * There is no FTP server here: the folder named by the LORROLIO_FTP_ROOT environment variable is
 * served as the server's tree. Host, user, password and port are accepted and not checked.
 * Listings give each name followed by '?'. Built with gcc and mapped by a Mono dllmap. */
#include <dirent.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>

static int connected;
static char cwd[4096] = "/";
static char *listing;

static void slashes(char *s) { for (; *s; s++) if (*s == '\\') *s = '/'; }

/* Server path (absolute, or relative to the current directory) as a local path under the root. */
static void local(const char *dir, const char *name, char *out, size_t n)
{
    char d[4096];
    snprintf(d, sizeof d, "%s", dir ? dir : "");
    slashes(d);
    snprintf(out, n, "%s/%s/%s/%s", getenv("LORROLIO_FTP_ROOT"), d[0] == '/' ? "" : cwd, d, name ? name : "");
}

static int is_dir(const char *p) { struct stat st; return stat(p, &st) == 0 && S_ISDIR(st.st_mode); }

int ConectarFtp(const char *servidor, const char *usuario, const char *clave, int puerto,
                const char *ruta, int o1, int o2, int o3)
{
    const char *root = getenv("LORROLIO_FTP_ROOT");
    connected = root != NULL && is_dir(root);
    strcpy(cwd, "/");
    return connected;
}

int DesconectarFtp(void) { connected = 0; return 1; }
int isConnectionOpen(void) { return connected; }
char *getCurrentDirectory(void) { return connected ? cwd : NULL; }

int setCurrentDirectory(const char *ruta)
{
    char p[8192], d[4096], t[4096];
    if (!connected || ruta == NULL) return 0;
    local(ruta, "", p, sizeof p);
    if (!is_dir(p)) return 0;
    snprintf(d, sizeof d, "%s", ruta);
    slashes(d);
    if (d[0] == '/') snprintf(cwd, sizeof cwd, "%s", d);
    else {
        snprintf(t, sizeof t, "%s%s", cwd, strcmp(cwd, "/") == 0 ? "" : "/");
        snprintf(cwd, sizeof cwd, "%.2047s%.2047s", t, d);
    }
    return 1;
}

static char *list(const char *ruta, int dirs)
{
    char p[8192], e[12288];
    size_t len = 0;
    DIR *dp;
    struct dirent *de;
    if (!connected) return NULL;
    local(ruta, "", p, sizeof p);
    if ((dp = opendir(p)) == NULL) return NULL;
    free(listing);
    listing = calloc(1, 1);
    while ((de = readdir(dp)) != NULL) {
        if (de->d_name[0] == '.') continue;
        snprintf(e, sizeof e, "%s/%s", p, de->d_name);
        if (is_dir(e) != dirs) continue;
        listing = realloc(listing, len + strlen(de->d_name) + 2);
        len += sprintf(listing + len, "%s?", de->d_name);
    }
    closedir(dp);
    return listing;
}

char *getFolders(const char *ruta) { return list(ruta, 1); }
char *getFiles(const char *ruta) { return list(ruta, 0); }

unsigned int getLength(const char *ruta, const char *fichero)
{
    char p[8192];
    struct stat st;
    if (!connected) return 0;
    local(ruta, fichero, p, sizeof p);
    return stat(p, &st) == 0 && S_ISREG(st.st_mode) ? (unsigned int) st.st_size : 0;
}

int getFile(const char *ruta, const char *fichero, const char *destino)
{
    char p[8192], d[4096], buf[65536];
    size_t n;
    int ok = 1;
    FILE *in, *out;
    if (!connected || fichero == NULL || !*fichero || destino == NULL) return 0;
    local(ruta, fichero, p, sizeof p);
    snprintf(d, sizeof d, "%s", destino);
    slashes(d);
    if (is_dir(p) || (in = fopen(p, "rb")) == NULL) return 0;
    if ((out = fopen(d, "wb")) == NULL) { fclose(in); return 0; }
    while ((n = fread(buf, 1, sizeof buf, in)) > 0) ok &= fwrite(buf, 1, n, out) == n;
    fclose(in);
    return (fclose(out) == 0) & ok;
}
