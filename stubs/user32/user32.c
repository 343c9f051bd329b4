/* Stand-in for the Windows user32 library: the programs only add an "About..." item to the
   window's system menu, which the X11 window manager does not have. The calls are accepted
   and a non-zero menu handle is handed out, so the windows open as they do on Windows. */

int GetSystemMenu(int hwnd, int bRevert) { return hwnd ? 1 : 0; }

int AppendMenu(int hMenu, int flags, int id, const char *text) { return hMenu != 0; }
