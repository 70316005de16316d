/*
 * Stand-in for the three kernel32 functions that Whllapi.LoadDll declares (LoadLibrary,
 * GetProcAddress, FreeLibrary), which Linux has not. Built as libkernel32.so, where Mono looks
 * for "kernel32"; each function hands on to the dynamic loader (dlopen, dlsym, dlclose).
 */
#include <dlfcn.h>
#include <stddef.h>

void *LoadLibrary(const char *path)
{
    return dlopen(path, RTLD_NOW);
}

void *GetProcAddress(void *module, const char *name)
{
    return module == NULL ? NULL : dlsym(module, name);
}

/* Windows' FreeLibrary returns nonzero on success, dlclose zero. */
void *FreeLibrary(void *module)
{
    return (void *)(size_t)(module != NULL && dlclose(module) == 0);
}
