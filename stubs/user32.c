/* Stand-in for the four caret calls of Windows' user32.dll that frmTEXT declares (CreateCaret,
   ShowCaret, HideCaret, DestroyCaret); user32.dll is not on Linux. Windows draws the caret;
   here Mono's text box draws its own, so this only keeps whether the one caret exists and
   answers as user32 does: a call on a caret that does not exist fails. Built as libuser32.so
   beside editext.exe, where Mono finds it. */
static int exists;

int CreateCaret(void *hwnd, void *hbmp, int width, int height)
{
    exists = 1;
    return 1;
}

int ShowCaret(void *hwnd)
{
    return exists;
}

int HideCaret(void)
{
    return exists;
}

int DestroyCaret(void)
{
    int was = exists;
    exists = 0;
    return was;
}
