/* Stand-in for cryp2007.dll, the proprietary licence engine declared in 011_BraneRix/src/CRYPTO.vb
 * (and called by 001). Built to libcryp2007.so, which Mono loads for Lib "cryp2007.dll".
 * It is a licence engine, so it ALWAYS refuses: LicenseCheck, IsLicensed, CheckActivationCode and
 * GetDaysLeft answer 0 and SetActivationCode accepts no code. No key, date, file or setting makes it accept.
 * SetGlobals, SetTrialSettings and SetModuleMask take their arguments. GetEncryptedInfo gives this machine's
 * serialization code "XXXX-XXXX XXXX-XXXX", computed from /etc/machine-id (or the host name), the key and control
 * file given to SetGlobals and the control file's reset count. The control file is a file of that name beside this
 * library holding the reset count; ResetControlFile adds one to it, so the code changes and stays changed. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <libgen.h>
#include <stdio.h>
#include <string.h>
#include <unistd.h>

static short g_pkey, g_trial[4], g_mask;
static char g_control[256];
static char g_code[20];

/* Opens the control file named to SetGlobals, beside this library. */
static FILE *open_control(const char *mode)
{
    Dl_info info;
    char lib[512] = ".", path[800];
    if (dladdr((void *)open_control, &info) && info.dli_fname)
        snprintf(lib, sizeof lib, "%s", info.dli_fname);
    snprintf(path, sizeof path, "%s/%s", dirname(lib), g_control);
    return fopen(path, mode);
}

static int resets(void)
{
    int n = 0;
    FILE *f = open_control("r");
    if (f) {
        fscanf(f, "%d", &n);
        fclose(f);
    }
    return n;
}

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
    snprintf(seed, sizeof seed, "%d|%s|%d|%s", resets(), machine, g_pkey, g_control);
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

short ResetControlFile(void)
{
    int n = resets() + 1;
    FILE *f = open_control("w");
    if (!f)
        return 0;
    fprintf(f, "%d\n", n);
    fclose(f);
    make_code();
    return 1;
}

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
