/* Stand-in for Windows' ole32.dll CoCreateInstance, which Mono's mscorlib calls when a COM class is
 * made from its class id (Type.GetTypeFromCLSID, then Activator.CreateInstance). There is no COM
 * server here. Mono aborts the process when that creation itself fails, so the one object handed
 * out answers no interface: casting it to the class's interface throws InvalidCastException, which
 * the caller's Try/Catch handles. mscorlib ignores the program's dllmap: the start puts the
 * program's folder on LD_LIBRARY_PATH. Built with gcc. */
typedef struct Unk { void **vtbl; } Unk;
static int QueryInterface(Unk *self, const void *iid, void **obj) { if (obj) *obj = 0; return (int)0x80004002; }
static unsigned int AddRef(Unk *self) { return 1; }
static unsigned int Release(Unk *self) { return 1; }
static void *vtbl[] = { (void *)QueryInterface, (void *)AddRef, (void *)Release };
static Unk unknown = { vtbl };
int CoCreateInstance(const void *clsid, void *outer, unsigned int ctx, const void *iid, void **obj) { *obj = &unknown; return 0; }
