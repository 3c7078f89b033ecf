/* Native stand-in for Windows's urlmon.dll: only UrlMkSetSessionOption, which WebUtil.SetUserAgent
 * calls through DllImport. Mono loads it as liburlmon.so from the program's folder. */
#include <stdio.h>
#include <string.h>

static char user_agent[4096];

int UrlMkSetSessionOption(int option, const char *buffer, int length, int reserved)
{
    size_t n = length < 0 ? 0 : (size_t)length;
    if (n >= sizeof user_agent) n = sizeof user_agent - 1;
    memcpy(user_agent, buffer, n);
    user_agent[n] = '\0';
    fprintf(stderr, "urlmon stand-in: user agent set to %s\n", user_agent);
    return 0; /* S_OK */
}
