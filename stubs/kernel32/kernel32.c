/* Stand-in for Windows' kernel32.dll, which Linux lacks: only GetModuleHandle, which frmKey passes
   to SetWindowsHookEx (see stubs/user32). There are no Windows modules, so it returns none. */
void *GetModuleHandle(const void *module_name)
{
    return 0;
}
