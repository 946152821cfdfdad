/* Stand-in for the Windows user32.dll under Mono: only the functions FoFmgsys declares to find
 * the Explorer view inside its browser and change the view. No such window exists here:
 * GetWindow and GetClassNameA find none, and SendMessageW returns 0. */
int GetWindow(int hwnd, int cmd)
{
    return 0;
}

int GetClassNameA(int hwnd, char *class_name, int max_count)
{
    if (class_name && max_count > 0) class_name[0] = '\0';
    return 0;
}

int SendMessageW(int hwnd, int msg, int wparam, long long *lparam)
{
    return 0;
}
