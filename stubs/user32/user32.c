/*
 * Stand-in for user32.dll's DestroyIcon: Mono has no such entry point, and the tray icon's
 * refresh calls it every second. Under Mono the handle comes from Bitmap.GetHicon and is not a
 * Windows icon, so there is no Windows icon to destroy; the call reports success.
 */
int DestroyIcon(void *icon)
{
	(void)icon;
	return 1;
}
