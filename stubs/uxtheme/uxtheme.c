/* Stand-in for Windows' uxtheme.dll, which Linux lacks: SetWindowTheme does nothing and reports success. */
int SetWindowTheme(void *hwnd, const void *app_name, const void *id_list)
{
    return 0;
}
