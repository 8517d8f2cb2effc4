/* Stand-in for the network key client (ClientKeyDll) that SoftKey.vb declares.
   No key is present: every key call reports that no key is found, ConnectServer always
   refuses, DisconnectServer succeeds. */
#include <stdint.h>

#define NO_KEY (-1)

short ConnectServer(const char *servername, short port) { (void)servername; (void)port; return NO_KEY; }
short DisconnectServer(void) { return 0; }
short FindPort(int pos, char *outPath) { (void)pos; (void)outPath; return NO_KEY; }
short FindPort_3(const char *filename, int pos, char *outPath) { (void)filename; (void)pos; (void)outPath; return NO_KEY; }
short FindPort_4(const char *filename, int pos, const char *hkey, const char *lkey, char *outPath)
{ (void)filename; (void)pos; (void)hkey; (void)lkey; (void)outPath; return NO_KEY; }
short Cal_2(const char *filename, int start, short vlen, short *e1, short *e2, short *e3, short *e4, const char *inPath, short cycle)
{ (void)filename; (void)start; (void)vlen; (void)e1; (void)e2; (void)e3; (void)e4; (void)inPath; (void)cycle; return NO_KEY; }
short GetIDVersionEx(int32_t *id, short *version, const char *inPath) { (void)id; (void)version; (void)inPath; return NO_KEY; }
short GetVersion_2(short *versionEx, const char *inPath) { (void)versionEx; (void)inPath; return NO_KEY; }
short YReadEx(short address, short *outData, const char *inPath) { (void)address; (void)outData; (void)inPath; return NO_KEY; }
short YWriteEx(short inData, short address, const char *inPath) { (void)inData; (void)address; (void)inPath; return NO_KEY; }
short ReadString(char *outString, int address, int len, const char *path) { (void)outString; (void)address; (void)len; (void)path; return NO_KEY; }
short WriteString(const char *inString, int address, const char *path) { (void)inString; (void)address; (void)path; return NO_KEY; }
short NT_YReadEx(int outData, short address, short len, const char *hkey, const char *lkey, const char *inPath)
{ (void)outData; (void)address; (void)len; (void)hkey; (void)lkey; (void)inPath; return NO_KEY; }
short NT_YWriteEx(int inData, short address, short len, const char *hkey, const char *lkey, const char *inPath)
{ (void)inData; (void)address; (void)len; (void)hkey; (void)lkey; (void)inPath; return NO_KEY; }
short NT_ReadString(char *outString, short address, int len, const char *hkey, const char *lkey, const char *inPath)
{ (void)outString; (void)address; (void)len; (void)hkey; (void)lkey; (void)inPath; return NO_KEY; }
short NT_WriteString(const char *inString, short address, const char *hkey, const char *lkey, const char *inPath)
{ (void)inString; (void)address; (void)hkey; (void)lkey; (void)inPath; return NO_KEY; }
