/* Stand-in for the maker's C_M_LORROLIO.dll (machine key and catalogue activation: a licence
 * service). It always refuses: no machine key is given and no catalogue is activated.
 * Built with gcc and mapped by a Mono dllmap. */
#include <stddef.h>

char *getComputerKey(const char *valor) { return NULL; }
int ActivarCatalogo(const char *v1, const char *v2, const char *v3) { return 0; }
int ActivarCatalogoNuevo(const char *v1, const char *v2, const char *v3, const char *v4) { return 0; }
