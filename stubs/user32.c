/* Stand-in for the two functions of user32.dll that Liquid Dream declares (formLD, formSave).
 * On Windows they start the system's own move or size loop for the borderless forms; there is
 * no such loop here, so both do nothing and return 0. Built as libuser32.so beside the .exe,
 * where Mono finds it for `Lib "user32"`. */

int ReleaseCapture(void)
{
    return 0;
}

int SendMessageA(int hWnd, int wMsg, int wParam, int *lParam)
{
    return 0;
}
