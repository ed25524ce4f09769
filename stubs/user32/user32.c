/* Stand-in for Windows' user32.dll on Linux: only keybd_event, which the steps recorder calls to
   ask for a screen capture. There is no Windows clipboard capture here, so it does nothing and
   DoCapture then finds no image on the clipboard. Build: gcc -shared -fPIC -o libuser32.so user32.c */
void keybd_event(unsigned char bVk, unsigned char bScan, int dwFlags, int dwExtraInfo)
{
}
