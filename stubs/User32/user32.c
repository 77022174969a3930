/* Stand-in for the two USER32.DLL entry points that frmOption and frmDataRef call to take Close
   off the window menu (GetSystemMenu, RemoveMenu). Windows DLLs can't be had under Mono, so these
   do nothing: the dialogs keep their close box, and their Closing handlers still decide. Built
   with gcc into libUSER32.DLL.so beside Xam07M_S.exe, where Mono finds it for "USER32.DLL". */
void *GetSystemMenu(void *hWnd, int bRevert)
{
    return 0;
}

int RemoveMenu(void *hMenu, int nPosition, int wFlags)
{
    return 1;
}
