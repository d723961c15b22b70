/* Stand-in for Windows' user32.dll, which Mono can't have: Mono looks for libuser32.so beside
   part.exe. It holds SetFocus, the one user32 call reached here (FormMain.Initialize). Windows
   Forms under Mono has no Windows handles to give the focus to, so it does nothing and answers 0,
   "no window had the focus before". */
int SetFocus(void *hwnd)
{
    (void)hwnd;
    return 0;
}
