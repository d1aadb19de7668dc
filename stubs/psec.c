/*
 * Stand-in for the native licence library PSec.dll (which can't be had here).
 * It refuses every licence: every claim and has-claimed call returns false,
 * days remaining are 0, and the licensee name, data and version strings are empty.
 * Built as libPSec.so beside CouponGen.exe, where Mono looks for "PSec.dll".
 */
#include <stdbool.h>

#define EXPORT __attribute__((visibility("default")))

static void empty(unsigned char *buf, int max) { if (buf && max > 0) buf[0] = 0; }

EXPORT bool PSecGetDllVersionString(unsigned char *target, int max) { empty(target, max); return false; }
EXPORT bool PSecGetFlexVer(unsigned char *out, int max) { empty(out, max); return false; }
EXPORT bool PSecGetFlexLicence(char **feature, char **minVer, char **fileList, int quiet) { return false; }
EXPORT bool PSecReleaseFlexLicence(char **feature) { return false; }
EXPORT bool PSecHasClaimedFlexLicence(char **feature) { return false; }
EXPORT bool PSecGetFlexLicenceeName(char **feature, unsigned char *target, int max) { empty(target, max); return false; }
EXPORT bool PSecGetFlexLicenceData(char **feature, unsigned char *target, int max) { empty(target, max); return false; }
EXPORT bool PSecGetFlexLicenceDaysRemaining(char **feature, int *days) { if (days) *days = 0; return false; }
EXPORT bool PSecIsFlexDemonstrationLicence(char **feature, int *demo) { if (demo) *demo = 0; return false; }
EXPORT bool PSecResetFlexLicenceSearchPathList(void) { return false; }
