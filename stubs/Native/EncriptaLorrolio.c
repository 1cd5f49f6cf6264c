/* Stand-in for the maker's EncriptaLorrolio.dll (decryption of its own files and texts). Its keys
 * and cipher are not to be had, so it never decodes: each call fails as with a wrong key, writing
 * nothing and giving back nothing. Built with gcc and mapped by a Mono dllmap. */
#include <stddef.h>

int DesencriptaFichero(const char *origen, const char *destino, const char *clave) { return 0; }
char *Desencripta(const char *texto, const char *clave) { return NULL; }
