/* Stand-in for the device shell library aygshell.dll: a desktop window has no task bar,
   SIP button or start icon to hide, so the call does nothing and reports success. */
int SHFullScreen(void *hwndRequester, unsigned int dwState)
{
    (void)hwndRequester;
    (void)dwState;
    return 1;
}
