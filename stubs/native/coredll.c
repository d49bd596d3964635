/* Stand-in for the device core library coredll.dll: no window of the device holds the mouse
   capture here, so the call returns a null window handle. */
void *GetCapture(void)
{
    return 0;
}
