/* Stand-in for coredll.dll, the system library of Windows CE, built as libcoredll.so beside
   mivefen.exe: Mono takes it for coredll.dll. It holds the two functions that mivefen's run window
   calls to show the Windows CE task bar. There is no such task bar here, so FindWindow finds no
   window (0), and ShowWindow of no window returns 0. */
int FindWindow(const void *class_name, const void *window_name) { return 0; }
int ShowWindow(int window, int show) { return 0; }
