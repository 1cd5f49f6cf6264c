/* Stand-in for the Windows kernel32.dll calls the programs make. SetProcessWorkingSetSize asks
 * Windows to trim the process's memory; there is no such request here, so it does nothing and
 * reports success. Built with gcc and mapped by a Mono dllmap. */
int SetProcessWorkingSetSize(void *proceso, int minimo, int maximo) { return 1; }
