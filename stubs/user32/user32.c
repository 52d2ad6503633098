/* Stand-in for user32.dll, which is not on this machine. It holds only the functions that
   Module1 declares, and it finds no other window: no handle (0) and an empty title. */

int FindWindowA(const char *lpClassName, const char *lpWindowName) { return 0; }

int GetForegroundWindow(void) { return 0; }

int GetWindowTextA(int hwnd, char *lpString, int cch)
{
    if (lpString && cch > 0)
        lpString[0] = '\0';
    return 0;
}

int PostMessageA(int hwnd, int wMsg, int wParam, int lParam) { return 0; }

int IsWindowEnabled(int hwnd) { return 0; }

int IsWindowVisible(int hwnd) { return 0; }
