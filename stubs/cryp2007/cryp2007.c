/* Stand-in for cryp2007.dll, the proprietary licence engine declared in 011_BraneRix/src/CRYPTO.vb
 * (and called by 001). Built to libcryp2007.so, which Mono loads for Lib "cryp2007.dll".
 * It is a licence engine, so it ALWAYS refuses: LicenseCheck, IsLicensed, CheckActivationCode and
 * GetDaysLeft answer 0 and SetActivationCode accepts no code. No key, date, file or setting makes it accept.
 * SetGlobals, SetTrialSettings and SetModuleMask take their arguments. GetEncryptedInfo and ResetControlFile
 * give this machine's serialization code "XXXX-XXXX XXXX-XXXX", computed from /etc/machine-id (or the host name)
 * and the key and control file given to SetGlobals. */
#include <stdio.h>
#include <string.h>
#include <unistd.h>

static short g_pkey, g_trial[4], g_mask;
static char g_control[256];
static char g_code[20];

static void make_code(void)
{
    char machine[256] = "";
    FILE *f = fopen("/etc/machine-id", "r");
    if (!f || !fgets(machine, sizeof machine, f))
        gethostname(machine, sizeof machine - 1);
    if (f)
        fclose(f);
    unsigned long long h = 1469598103934665603ULL; /* FNV-1a 64 */
    char seed[600];
    snprintf(seed, sizeof seed, "%s|%d|%s", machine, g_pkey, g_control);
    for (const char *p = seed; *p; p++)
        h = (h ^ (unsigned char)*p) * 1099511628211ULL;
    char hex[17];
    snprintf(hex, sizeof hex, "%016llX", h);
    snprintf(g_code, sizeof g_code, "%.4s-%.4s %.4s-%.4s", hex, hex + 4, hex + 8, hex + 12);
}

short SetGlobals(short pkey, const char *str)
{
    g_pkey = pkey;
    snprintf(g_control, sizeof g_control, "%s", str ? str : "");
    return 1;
}

short SetTrialSettings(short w, short x, short y, short z)
{
    g_trial[0] = w; g_trial[1] = x; g_trial[2] = y; g_trial[3] = z;
    return 1;
}

short SetModuleMask(short x) { g_mask = x; return 1; }

short ResetControlFile(void) { make_code(); return 1; }

/* Writes the code into the caller's buffer (a VB ByVal String, written back), never past its length. */
short GetEncryptedInfo(char *scode)
{
    make_code();
    if (scode) {
        size_t n = strlen(scode);
        memcpy(scode, g_code, n < strlen(g_code) ? n : strlen(g_code));
    }
    return 13;
}

/* The refusals. */
short SetActivationCode(const char *acode) { (void)acode; return 0; }
short LicenseCheck(short x) { (void)x; return 0; }
short IsLicensed(short x) { (void)x; return 0; }
short CheckActivationCode(short x) { (void)x; return 0; }
short GetDaysLeft(void) { return 0; }
