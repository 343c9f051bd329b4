/* Stand-in for the Windows user32 library: the programs add an "About..." item to the
   window's system menu, which the X11 window manager does not have. The calls are accepted
   and a non-zero menu handle is handed out, so the windows open as they do on Windows. The
   window device contexts that 005 asks for to save a page are accepted too. */

int GetSystemMenu(int hwnd, int bRevert) { return hwnd ? 1 : 0; }

int AppendMenu(int hMenu, int flags, int id, const char *text) { return hMenu != 0; }

/* Device contexts for a window: accepted, with a non-zero handle. */
int GetDC(int hwnd) { return 1; }
int ReleaseDC(int hwnd, int hdc) { return 1; }
