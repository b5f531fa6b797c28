/* Stand-in for SolmenoSoftRegeditDll.dll, the software registration library. No key can be
 * had here: every call refuses, so the program stays unregistered. */
#include <stdint.h>

int32_t SoftRegistry(const char *code) { return 0; }

int32_t DispfrmRegedit(void) { return 0; }
