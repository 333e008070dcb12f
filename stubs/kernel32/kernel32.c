/* Stand-in for Windows' kernel32, which can't be had here: OutputDebugStringA writes each debug
   string as one line to stderr. The runtime finds it for OutputDebugString too, by the A suffix
   of an ANSI call. */
#include <stdio.h>

void OutputDebugStringA(const char *outputString)
{
    fprintf(stderr, "%s\n", outputString);
}
