/* Stands in for user32.dll (Windows) under Mono, which has none: the only call the program makes
 * is SendMessage, from fMain.HideCheckBox (TVM_SETITEM, to hide a group node's checkbox in the
 * options tree while the tree draws). Mono's TreeView is drawn by Mono, not a native window, so no
 * window here takes the message: the answer is 0, as Windows answers a message nobody handles.
 * Built by src/MireLin.vbproj (gcc) into libuser32.so beside MireLin.exe, where Mono finds it. */
#include <stdint.h>

intptr_t SendMessage(void *hWnd, uint32_t msg, intptr_t wParam, intptr_t lParam)
{
    (void)hWnd; (void)msg; (void)wParam; (void)lParam;
    return 0;
}
