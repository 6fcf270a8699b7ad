/* Stand-in for the Windows CE system library coredll that the handheld game calls (a device
 * that is not rebuilt here). No other window of the game is ever found, nothing is brought to
 * the front, and sounds are accepted without being played. */
void *FindWindow(const char *className, const char *windowName) { return 0; }
int SetForegroundWindow(void *window) { return 0; }
int PlaySound(const unsigned char *sound, void *module, int flags) { return 1; }
