/* Stand-in for Windows' user32.dll, which Linux lacks: only the hook calls frmKey makes. No hook is
   installed, so keys are not seen system-wide (that is Windows' low-level keyboard hook). */
void *SetWindowsHookEx(int id_hook, void *proc, void *module, unsigned int thread_id)
{
    return 0;
}

void *UnhookWindowsHookEx(void *hook)
{
    return 0;
}

void *CallNextHookEx(void *hook, int code, void *w_param, void *l_param)
{
    return 0;
}
