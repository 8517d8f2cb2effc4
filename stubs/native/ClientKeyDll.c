/* Stand-in for the network key client (ClientKeyDll) that SoftKey.vb declares.
   No key is present: every key call reports that no key is found, ConnectServer always
   refuses, DisconnectServer succeeds. */
#include <stdint.h>

#define NO_KEY (-1)

short ConnectServer(const char *servername, short port) { (void)servername; (void)port; return NO_KEY; }
short DisconnectServer(void) { return 0; }
short FindPort_3(const char *filename, int pos, char *outPath) { (void)filename; (void)pos; (void)outPath; return NO_KEY; }
short Cal_2(const char *filename, int start, short vlen, short *e1, short *e2, short *e3, short *e4, const char *inPath, short cycle)
{ (void)filename; (void)start; (void)vlen; (void)e1; (void)e2; (void)e3; (void)e4; (void)inPath; (void)cycle; return NO_KEY; }
