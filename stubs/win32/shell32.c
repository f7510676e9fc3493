/*
 * Stand-in for shell32.dll's SHGetFileInfo, for Mono on Linux (found as libshell32.so on
 * LD_LIBRARY_PATH). There is no shell icon to find: it returns 0, and the caller falls back to
 * the application icon.
 */
#include <stdint.h>

intptr_t SHGetFileInfo(const char *path, int attributes, void *info, int info_size, int flags)
{
	return 0;
}
