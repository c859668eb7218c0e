/* Stand-in for the Windows version. Mono reads Environment.OSVersion from uname(); preloaded
   (LD_PRELOAD) by stubs/start and the tests, this makes the release read 6.1.7600: Windows 7,
   build 7600. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <string.h>
#include <sys/utsname.h>

int uname(struct utsname *name)
{
    int (*real)(struct utsname *) = (int (*)(struct utsname *))dlsym(RTLD_NEXT, "uname");
    int result = real(name);
    if (result == 0)
        strcpy(name->release, "6.1.7600");
    return result;
}
