/* Stand-in for VISP_200.DLL, the programs' file library (Windows only, not here). */
#include <stdint.h>

/* TestDLL: Form1_Load calls it to see the library load; answers 0. */
int16_t TestDLL(void) { return 0; }
