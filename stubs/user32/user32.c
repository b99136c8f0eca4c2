/* Stand-in for the two user32.dll calls of Form1 (RegisterHotKey, UnregisterHotKey): there is no
   Windows here, so no key is really bound; both answer success, as Windows does for a free key. */
int RegisterHotKey(void *hWnd, int id, unsigned int modifiers, int vk) { return 1; }
int UnregisterHotKey(void *hWnd, int id) { return 1; }
