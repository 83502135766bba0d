/* Stand-in for the Windows COM library (ole32.dll): CoInitializeEx only. There is no COM here, so it
   records the calling thread's apartment and answers S_OK the first time, S_FALSE after that. */
static __thread int initialized;

int CoInitializeEx(void *reserved, unsigned int coInit)
{
    (void)reserved;
    (void)coInit;
    if (initialized)
        return 1; /* S_FALSE: already initialized on this thread */
    initialized = 1;
    return 0; /* S_OK */
}
