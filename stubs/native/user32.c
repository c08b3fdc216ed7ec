/*
 * Stand-in for Windows' user32.dll, which is not on this machine: only SendMessageA, the one
 * function the program declares from it. Nothing here listens to a window message or a broadcast,
 * so it writes one line naming the window, the message and wParam to stderr and returns 0.
 */
#include <stdio.h>

int SendMessageA(int window, int message, int wparam, int *lparam)
{
    fprintf(stderr, "SendMessageA: window 0x%X, message 0x%X, wParam %d\n", window, message, wparam);
    return 0;
}
