/* Stand-in for the Windows user32 library: the two calls starter declares. This machine has no
   Windows taskbar, so neither finds a window and both return 0. Built into libuser32.so by
   WindowsHookLib.vbproj and copied beside the program and the tests. */
int FindWindowA(const char *lpClassName, const char *lpWindowName)
{
    return 0;
}

int FindWindowExA(int hWnd1, int hWnd2, const char *lpsz1, const char *lpsz2)
{
    return 0;
}
