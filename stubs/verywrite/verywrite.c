/* Stand-in for VeryPDF's verywrite.dll, a Windows library that this machine lacks (a native library, since the
   code reaches it through Declare ... Lib "verywrite.dll"; Mono finds it as libverywrite.so beside the program).
   VeryCreate creates (or empties) the PDF file and gives back its handle; VeryClose closes it. */
#include <stdio.h>

long VeryCreate(const char *lpFileName) { return (long)fopen(lpFileName, "wb"); }

void VeryClose(long id) { if (id) fclose((FILE *)id); }
