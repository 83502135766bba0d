/* Stand-in for the Windows COM library (ole32.dll): the apartment calls and CoCreateInstance. There is no
   COM here: the apartment calls record the calling thread's apartment and answer S_OK the first time,
   S_FALSE after that; CoCreateInstance creates nothing (the callers' classes are managed stand-ins). */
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

int CoInitialize(void *reserved)
{
    return CoInitializeEx(reserved, 2 /* COINIT_APARTMENTTHREADED */);
}

void CoUninitialize(void)
{
    initialized = 0;
}

int CoCreateInstance(const void *clsid, void *outer, unsigned int context, const void *iid, void **object)
{
    (void)clsid;
    (void)outer;
    (void)context;
    (void)iid;
    if (object)
        *object = 0;
    return 0; /* S_OK */
}
