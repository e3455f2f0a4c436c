/* Stand-in for the two functions of Windows' user32.dll that src/frmMain.vb declares (the borderless
   window's drag). Mono loads it for `Declare ... Lib "user32.dll"` as libuser32.so beside BlockBadBeta.exe.
   There is no Windows window manager to hand the drag to, so both only answer as user32 does when
   nothing is done. */
int ReleaseCapture(void) { return 0; }

int SendMessageA(int hwnd, int msg, int wparam, int lparam) { return 0; }
