/*
 * Stand-in for the Windows DLL entry points that CodeBase calls (kernel32, user32, shell32) and for
 * the steam-table and liquor-property DLLs (STMCLC32.DLL, AHEAProps.dll), so that the Declare and
 * DllImport lines stay as written. Mono maps each DLL name to this library through the <dllmap>
 * entries in CodeBase.exe.config. Built by build.sh:
 *   gcc -shared -fPIC -O2 -o stubs/native/libwinstubs.so stubs/native/winstubs.c -lm \
 *       $(/usr/bin/python3-config --embed --includes --ldflags)
 * Real work: INI files (GetPrivateProfileString, WritePrivateProfileString), named mutexes within
 * the machine (CreateMutex), current directory, DLL directory, folder item lists
 * (SHGetSpecialFolderLocation, SHGetPathFromIDList, GlobalFree), and SendMessage's EM_SETREADONLY
 * and LB_SETTABSTOPS, done on the Mono control itself.
 * Plain stand-ins (say what they return): SHBrowseForFolder returns 0 (no folder chosen: no shell
 * dialog here); SendMessage returns 0 for other messages (no Windows message queue); StmProp
 * sets its error flag to 1 (nothing calls it). StmCalc hands on to IAPWS-IF97 in Debian's
 * python3-iapws, and the liquor routines compute liquor properties (see there).
 */
#define _GNU_SOURCE
#define PY_SSIZE_T_CLEAN
#include <Python.h>
#include <pthread.h>
#include <ctype.h>
#include <dirent.h>
#include <dlfcn.h>
#include <errno.h>
#include <fcntl.h>
#include <limits.h>
#include <math.h>
#include <pwd.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/file.h>
#include <sys/stat.h>
#include <unistd.h>

/* Mono reads errno as the last error of a call declared with SetLastError (every Declare). */
#define last_error errno

/* ---- paths: Windows text to this machine ---------------------------------------------- */

/* Backslashes become slashes, and each part that does not exist is looked up without regard
 * to case in its folder (as MONO_IOMAP=all does for managed file access). */
static void unix_path(const char *in, char *out, size_t n)
{
    size_t i, j = 0;
    if (!in) { out[0] = 0; return; }
    if (isalpha((unsigned char)in[0]) && in[1] == ':') in += 2;
    for (i = 0; in[i] && j + 1 < n; i++) out[j++] = in[i] == '\\' ? '/' : in[i];
    out[j] = 0;
    if (access(out, F_OK) == 0) return;
    char fixed[PATH_MAX] = "", part[PATH_MAX];
    const char *p = out;
    if (*p == '/') { strcpy(fixed, "/"); while (*p == '/') p++; }
    while (*p) {
        size_t k = strcspn(p, "/");
        snprintf(part, sizeof part, "%.*s", (int)k, p);
        char probe[PATH_MAX];
        snprintf(probe, sizeof probe, "%s%s", fixed, part);
        if (access(probe, F_OK) != 0) {
            DIR *d = opendir(fixed[0] ? fixed : ".");
            struct dirent *e;
            while (d && (e = readdir(d)))
                if (strcasecmp(e->d_name, part) == 0) { snprintf(part, sizeof part, "%s", e->d_name); break; }
            if (d) closedir(d);
        }
        strncat(fixed, part, sizeof fixed - strlen(fixed) - 2);
        p += k;
        while (*p == '/') p++;
        if (*p) strcat(fixed, "/");
    }
    snprintf(out, n, "%s", fixed);
}

static void home_dir(char *out, size_t n)
{
    const char *h = getenv("HOME");
    if (!h || !*h) { struct passwd *pw = getpwuid(getuid()); h = pw ? pw->pw_dir : "/tmp"; }
    snprintf(out, n, "%s", h);
}

/* ---- INI files -------------------------------------------------------------------------- */

static char *read_file(const char *path)
{
    struct stat st;
    FILE *f = stat(path, &st) == 0 && S_ISREG(st.st_mode) ? fopen(path, "rb") : NULL;
    if (!f) return NULL;
    fseek(f, 0, SEEK_END);
    long len = ftell(f);
    fseek(f, 0, SEEK_SET);
    char *buf = malloc(len + 2);
    size_t got = fread(buf, 1, len, f);
    buf[got] = 0;
    fclose(f);
    return buf;
}

static char *trim(char *s)
{
    while (*s == ' ' || *s == '\t') s++;
    char *e = s + strlen(s);
    while (e > s && (e[-1] == ' ' || e[-1] == '\t' || e[-1] == '\r' || e[-1] == '\n')) *--e = 0;
    return s;
}

/* Appends one name followed by its NUL to a double-NUL list; returns 0 when the buffer is full. */
static int list_add(char *buf, int size, int *pos, const char *name)
{
    int len = (int)strlen(name);
    if (*pos + len + 2 > size) {
        int room = size - *pos - 2;
        if (room > 0) { memcpy(buf + *pos, name, room); *pos += room; }
        if (size >= 2) { buf[size - 2] = 0; buf[size - 1] = 0; *pos = size - 2; }
        return 0;
    }
    memcpy(buf + *pos, name, len + 1);
    *pos += len + 1;
    buf[*pos] = 0;
    return 1;
}

static int get_ini(const char *app, const char *key, const char *def, char *ret, int size, const char *path)
{
    if (!ret || size <= 0) return 0;
    ret[0] = 0;
    if (size > 1) ret[1] = 0;
    char *text = path ? read_file(path) : NULL;
    int pos = 0, in_section = 0, found = 0;
    if (text) {
        char *save = NULL;
        for (char *line = strtok_r(text, "\n", &save); line; line = strtok_r(NULL, "\n", &save)) {
            char *l = trim(line);
            if (*l == '[') {
                char *end = strchr(l, ']');
                if (end) *end = 0;
                in_section = app && strcasecmp(trim(l + 1), app) == 0;
                if (!app && !list_add(ret, size, &pos, trim(l + 1))) break;
                continue;
            }
            if (!app || !in_section || *l == ';') continue;
            char *eq = strchr(l, '=');
            if (!eq) continue;
            *eq = 0;
            char *name = trim(l), *value = trim(eq + 1);
            if (!key) { if (!list_add(ret, size, &pos, name)) break; continue; }
            if (strcasecmp(name, key) == 0) {
                size_t vl = strlen(value);
                if (vl >= 2 && (value[0] == '"' || value[0] == '\'') && value[vl - 1] == value[0]) { value[vl - 1] = 0; value++; }
                snprintf(ret, size, "%s", value);
                found = 1;
                break;
            }
        }
        free(text);
    }
    if (!app || !key) return pos;
    if (!found) {
        char d[4096];
        snprintf(d, sizeof d, "%s", def ? def : "");
        snprintf(ret, size, "%s", trim(d));
    }
    return (int)strlen(ret);
}

/* Sets, adds or (value NULL) deletes one key; key NULL deletes the whole section. */
static int set_ini(const char *app, const char *key, const char *value, const char *path)
{
    if (!app || !path) { last_error = 87; return 0; }
    char *text = read_file(path);
    FILE *out;
    char tmp[PATH_MAX + 8];
    snprintf(tmp, sizeof tmp, "%s.tmp", path);
    if (!(out = fopen(tmp, "wb"))) { free(text); last_error = 5; return 0; }
    int in_section = 0, seen_section = 0, done = 0;
    if (text) {
        char *p = text;
        while (*p) {
            char *nl = strchr(p, '\n');
            size_t len = nl ? (size_t)(nl - p + 1) : strlen(p);
            char line[8192];
            snprintf(line, sizeof line, "%.*s", (int)len, p);
            char copy[8192];
            strcpy(copy, line);
            char *l = trim(copy);
            if (*l == '[') {
                if (in_section && !done && key && value) { fprintf(out, "%s=%s\r\n", key, value); done = 1; }
                char *end = strchr(l, ']');
                if (end) *end = 0;
                in_section = strcasecmp(trim(l + 1), app) == 0;
                if (in_section) seen_section = 1;
                if (!(in_section && !key)) fputs(line, out);
            } else if (in_section) {
                if (!key) { /* section dropped */ }
                else {
                    char *eq = strchr(l, '=');
                    if (eq) *eq = 0;
                    if (eq && strcasecmp(trim(l), key) == 0) {
                        if (value && !done) fprintf(out, "%s=%s\r\n", key, value);
                        done = 1;
                    } else if (*l || !value || done) fputs(line, out);
                }
            } else fputs(line, out);
            p += len;
            if (!nl) { if (len && line[len - 1] != '\n') fputs("\r\n", out); break; }
        }
        free(text);
    }
    if (key && value && !done) {
        if (!seen_section) fprintf(out, "[%s]\r\n", app);
        fprintf(out, "%s=%s\r\n", key, value);
    }
    fclose(out);
    if (rename(tmp, path) != 0) { unlink(tmp); last_error = 5; return 0; }
    return 1;
}

/* When the file is named without a folder, Windows keeps it in the Windows folder; here that
 * is the user's home folder. */
static void ini_path(const char *file, char *out, size_t n)
{
    char p[PATH_MAX];
    unix_path(file, p, sizeof p);
    if (strchr(p, '/')) { snprintf(out, n, "%s", p); return; }
    char h[PATH_MAX];
    home_dir(h, sizeof h);
    snprintf(out, n, "%s/%s", h, p);
}

int GetPrivateProfileStringA(const char *app, const char *key, const char *def, char *ret, int size, const char *file)
{
    char p[PATH_MAX];
    ini_path(file ? file : "win.ini", p, sizeof p);
    return get_ini(app, key, def, ret, size, p);
}

int WritePrivateProfileStringA(const char *app, const char *key, const char *value, const char *file)
{
    char p[PATH_MAX];
    ini_path(file ? file : "win.ini", p, sizeof p);
    return set_ini(app, key, value, p);
}

/* ---- process ------------------------------------------------------------------------------ */

/* A named mutex is a lock file in the temporary folder held for the life of the process; a
 * second process that opens the same name gets ERROR_ALREADY_EXISTS (183). */
long CreateMutexA(long attributes, long owner, const char *name)
{
    (void)attributes; (void)owner;
    last_error = 0;
    if (!name) return 1;
    char safe[256], path[PATH_MAX];
    size_t j = 0;
    for (size_t i = 0; name[i] && j + 1 < sizeof safe; i++) safe[j++] = isalnum((unsigned char)name[i]) ? name[i] : '_';
    safe[j] = 0;
    snprintf(path, sizeof path, "/tmp/winstubs-mutex-%u-%s", (unsigned)getuid(), safe);
    int fd = open(path, O_CREAT | O_RDWR, 0600);
    if (fd < 0) { last_error = 5; return 0; }
    last_error = flock(fd, LOCK_EX | LOCK_NB) != 0 ? 183 : 0;
    return fd + 1;
}

int SetCurrentDirectoryA(const char *path)
{
    char p[PATH_MAX];
    unix_path(path, p, sizeof p);
    if (chdir(p) != 0) { last_error = 3; return 0; }
    return 1;
}

/* The folder is kept for the process; libraries that Mono loads through the dllmaps are found
 * beside the assembly in any case. */
static char dll_directory[PATH_MAX];
int SetDllDirectoryA(const char *path)
{
    if (!path) { dll_directory[0] = 0; return 1; }
    char p[PATH_MAX];
    unix_path(path, p, sizeof p);
    struct stat st;
    if (*p && (stat(p, &st) != 0 || !S_ISDIR(st.st_mode))) { last_error = 3; return 0; }
    snprintf(dll_directory, sizeof dll_directory, "%s", p);
    return 1;
}
int SetDllDirectory(const char *path) { return SetDllDirectoryA(path); }

/* ---- folders ---------------------------------------------------------------------------- */

/* The same folders that Mono gives for Environment.GetFolderPath, so native and managed agree. */
static int folder_path(long csidl, char *out, size_t n)
{
    char h[PATH_MAX];
    const char *x;
    home_dir(h, sizeof h);
    switch (csidl & 0xFF) {
    case 0x00: case 0x10: snprintf(out, n, "%s/Desktop", h); break;            /* desktop */
    case 0x05: snprintf(out, n, "%s", h); break;                               /* documents */
    case 0x1A:                                                                 /* user application data */
        x = getenv("XDG_CONFIG_HOME");
        if (x && *x) snprintf(out, n, "%s", x); else snprintf(out, n, "%s/.config", h);
        break;
    case 0x1C:                                                                 /* local application data */
        x = getenv("XDG_DATA_HOME");
        if (x && *x) snprintf(out, n, "%s", x); else snprintf(out, n, "%s/.local/share", h);
        break;
    case 0x23: snprintf(out, n, "/usr/share"); break;                          /* all users' application data */
    case 0x24: case 0x25: snprintf(out, n, "/usr/lib"); break;                 /* windows, system */
    case 0x26: snprintf(out, n, "/usr/lib"); break;                            /* program files */
    default: return 0;
    }
    if (csidl & 0x8000) mkdir(out, 0755);
    return 1;
}

/* An item ID list is kept as the folder's path in allocated memory; GlobalFree releases it. */
int SHGetSpecialFolderLocation(long owner, int csidl, long *idl)
{
    (void)owner;
    char p[PATH_MAX];
    if (!idl) return (int)0x80070057;
    if (!folder_path(csidl, p, sizeof p)) { *idl = 0; return (int)0x80070057; }
    *idl = (long)strdup(p);
    return 0;
}

int SHGetPathFromIDList(long idl, char *path)
{
    if (!idl || !path) return 0;
    snprintf(path, 260, "%s", (const char *)idl);
    return 1;
}

long GlobalFree(long mem) { free((void *)mem); return 0; }

/* No shell folder dialog here: the call returns 0, which callers read as cancelled. */
long SHBrowseForFolder(void *bi) { (void)bi; return 0; }

/* ---- windows ---------------------------------------------------------------------------- */

/* There is no Windows message queue under Mono. The messages that the code sends to its own
 * controls are done on the control itself, through the running Mono (its embedding calls are
 * found in the process): EM_SETREADONLY sets TextBoxBase.ReadOnly. Other messages return 0. */
static void *mono_call(const char *method, void *target, void **args)
{
    void *(*image_loaded)(const char *) = dlsym(RTLD_DEFAULT, "mono_image_loaded");
    void *(*desc_new)(const char *, int) = dlsym(RTLD_DEFAULT, "mono_method_desc_new");
    void *(*desc_search)(void *, void *) = dlsym(RTLD_DEFAULT, "mono_method_desc_search_in_image");
    void *(*invoke)(void *, void *, void **, void **) = dlsym(RTLD_DEFAULT, "mono_runtime_invoke");
    if (!image_loaded || !desc_new || !desc_search || !invoke) return NULL;
    void *image = image_loaded("System.Windows.Forms");
    void *m = image ? desc_search(desc_new(method, 1), image) : NULL;
    void *exc = NULL;
    void *r = m ? invoke(m, target, args, &exc) : NULL;
    return exc ? NULL : r;
}

#define EM_SETREADONLY 0x00CF
#define LB_SETTABSTOPS 0x0192
static long send_message(long hwnd, long msg, long wparam, long lparam)
{
    void *args[1] = { &hwnd };
    void *control = mono_call("System.Windows.Forms.Control:FromHandle(intptr)", NULL, args);
    if (!control) return 0;
    unsigned char flag = 1;
    if (msg == EM_SETREADONLY) {
        flag = wparam != 0;
        args[0] = &flag;
        mono_call("System.Windows.Forms.TextBoxBase:set_ReadOnly(bool)", control, args);
        return 1;
    }
    /* LB_SETTABSTOPS: wparam tab stops at lparam become the list box's custom tab offsets. */
    void *offsets = mono_call("System.Windows.Forms.ListBox:get_CustomTabOffsets()", control, NULL);
    if (!offsets) return 0;
    mono_call("System.Windows.Forms.ListBox/IntegerCollection:Clear()", offsets, NULL);
    for (long i = 0; i < wparam; i++) {
        args[0] = (int *)lparam + i;
        mono_call("System.Windows.Forms.ListBox/IntegerCollection:Add(int)", offsets, args);
    }
    args[0] = &flag;
    mono_call("System.Windows.Forms.ListBox:set_UseCustomTabOffsets(bool)", control, args);
    return 1;
}
/* A P/Invoke leaves the thread in a GC-safe region, where the runtime may not be called (Mono
 * aborts, or the collector meets the thread mid-call): the calls run in a GC-unsafe region. */
long SendMessageA(long hwnd, long msg, long wparam, long lparam)
{
    if (msg != EM_SETREADONLY && msg != LB_SETTABSTOPS) return 0;
    void *(*enter)(void **) = dlsym(RTLD_DEFAULT, "mono_threads_enter_gc_unsafe_region");
    void (*leave)(void *, void **) = dlsym(RTLD_DEFAULT, "mono_threads_exit_gc_unsafe_region");
    if (!enter || !leave) return 0;
    void *stack, *cookie = enter(&stack);
    long r = send_message(hwnd, msg, wparam, lparam);
    leave(cookie, &stack);
    return r;
}
long SendMessage(long hwnd, long msg, long wparam, long lparam) { return SendMessageA(hwnd, msg, wparam, lparam); }

/* ---- steam tables and liquor properties --------------------------------------------------- */
/* Mono reaches these through <dllentry> names in the config, as the decorated names of the
 * DLL (_STMPROP@100, _STMCALC@20) are no C names. */

/* StmProp: 25 arguments by address; the last is the error flag, set to 1 (not calculated). */
void STMPROP(void *a1, void *a2, void *a3, void *a4, void *a5, void *a6, void *a7, void *a8, void *a9,
             void *a10, void *a11, void *a12, void *a13, void *a14, void *a15, void *a16, void *a17,
             void *a18, void *a19, void *a20, void *a21, void *a22, void *a23, void *a24, int *err)
{
    (void)a1; (void)a2; (void)a3; (void)a4; (void)a5; (void)a6; (void)a7; (void)a8; (void)a9;
    (void)a10; (void)a11; (void)a12; (void)a13; (void)a14; (void)a15; (void)a16; (void)a17;
    (void)a18; (void)a19; (void)a20; (void)a21; (void)a22; (void)a23; (void)a24;
    if (err) *err = 1;
}

/* StmCalc(i, j, k, l, m): property k of water from the known property i = l and j = m, by
 * IAPWS-IF97 (with the IAPWS viscosity formulation) in python3-iapws. Types are those of FLUID's
 * stmcalcPropEnum, in the units of GetAppUnitsForStmCalc: 1 pressure (psia), 2 temperature
 * (deg. R), 4 density (lbm/ft3), 13 viscosity (lbm/s-ft); 9 and 10 as a known property put the
 * state on the saturated liquid or vapour line (its value unused). A state outside the
 * formulation's range, or a type not served here, gives NaN. */
static const char steam_code[] =
    "from iapws import IAPWS97\n"
    "US = {1: ('P', 0.006894757293168361), 2: ('T', 1 / 1.8), 4: ('rho', 16.018463373960138),\n"
    "      13: ('mu', 1.4881639435695537)}\n"
    "def stmcalc(i, j, k, l, m):\n"
    "    try:\n"
    "        known = {}\n"
    "        for kind, value in ((i, l), (j, m)):\n"
    "            if kind in (9, 10): known['x'] = kind - 9.0\n"
    "            else: known[US[kind][0]] = value * US[kind][1]\n"
    "        return getattr(IAPWS97(**known), US[k][0]) / US[k][1]\n"
    "    except Exception:\n"
    "        return float('nan')\n";
static PyObject *steam_calc;
static pthread_once_t steam_once = PTHREAD_ONCE_INIT;

/* Starts Debian's interpreter once, inside Mono: no signal handlers of its own, no PYTHON*
 * settings of the environment; then lets go of the interpreter lock for the calls. */
static void steam_start(void)
{
    Dl_info lib;  /* numpy's modules take the interpreter's names from the global scope */
    if (dladdr((void *)Py_InitializeFromConfig, &lib)) dlopen(lib.dli_fname, RTLD_NOW | RTLD_GLOBAL | RTLD_NOLOAD);
    PyConfig config;
    PyConfig_InitIsolatedConfig(&config);
    config.install_signal_handlers = 0;
    PyConfig_SetString(&config, &config.program_name, L"/usr/bin/python3");
    PyStatus status = Py_InitializeFromConfig(&config);
    PyConfig_Clear(&config);
    if (PyStatus_Exception(status)) return;
    PyObject *scope = PyDict_New();
    PyDict_SetItemString(scope, "__builtins__", PyEval_GetBuiltins());
    PyObject *done = PyRun_String(steam_code, Py_file_input, scope, scope);
    if (done) { steam_calc = PyDict_GetItemString(scope, "stmcalc"); Py_INCREF(steam_calc); Py_DECREF(done); }
    else PyErr_Print();
    PyEval_SaveThread();
}

double STMCALC(int *i, int *j, int *k, double *l, double *m)
{
    pthread_once(&steam_once, steam_start);
    if (!steam_calc) return NAN;
    PyGILState_STATE gil = PyGILState_Ensure();
    PyObject *r = PyObject_CallFunction(steam_calc, "iiidd", *i, *j, *k, *l, *m);
    double v = r ? PyFloat_AsDouble(r) : NAN;
    if (!r) PyErr_Clear();
    Py_XDECREF(r);
    PyGILState_Release(gil);
    return v;
}

/* Bayer liquor routines (AHEAProps.dll): properties of a caustic aluminate liquor from temperature
 * (deg. C) and composition (g/L: total alkali and total caustic as Na2CO3, dissolved Al2O3, TOC,
 * Na2SO4, NaCl), by the published liquor correlations that CFluid's built-in branch also uses
 * (water by reduced-temperature fits, composition terms added). Units as CFluid reads them:
 * density g/cm3, viscosity centipoise, specific heat kJ/kg-K, conductivity W/m-K, vapour pressure
 * kPa. The units argument is left as it is; specific enthalpy, which nothing calls, stays 0. */
#define LIQUOR_ARGS double *t, double *ta, double *tc, double *al, double *toc, double *so4, double *cl, \
    double *value, void *units
static double reduced_t(double c) { double r = (c + 273.15) / 647.3; return r > 1 ? 0.9999 : r < 0.0001 ? 0.0001 : r; }

static double liquor_density(double c, double ta, double tc, double a, double toc, double so4, double cl)
{
    double tca = ta - tc;
    return 1.0001 - 5.61e-6 * c * c + 1.728e-8 * pow(c, 3) - 3.08e-11 * pow(c, 4) + 0.000797 * tc
        - 3.087e-7 * tc * tc - 4.082e-7 * tc * c + 0.0006455 * a + 9.582e-7 * a * a - 6.208e-7 * a * tc
        + 0.001008 * tca - 5.589e-7 * tca * tca - 1.759e-6 * a * tca + 0.000554 * cl + 0.00052 * so4
        + 0.00167 * toc;
}
void BayerDensity_F(LIQUOR_ARGS) { (void)units; *value = liquor_density(*t, *ta, *tc, *al, *toc, *so4, *cl); }

void BayerViscosity_F(LIQUOR_ARGS)
{
    double tr = reduced_t(*t), k = *t + 273.15;
    double water = exp(-16.173 + 8.12 * pow(1 - tr, 0.68) + 13.02 * pow(tr, 1.44) + 0.0000714 / pow(tr, 10.07)
        - 8.115 * log(tr));
    double ln = 0.596 * *tc / k + 222.2 * *tc / (k * k) + 2.832 * *al / k - 320.6 * *al / (k * k)
        + 1.507 * (*ta - *tc) / k + 0.725 * *so4 / k + 0.373 * *cl / k + 1850 * *toc / (k * k);
    (void)units; *value = exp(ln) * water;
}

void BayerSpecHeat_F(LIQUOR_ARGS)
{
    double tr = reduced_t(*t), a = *al, c = *tc, tca = *ta - *tc;
    double water = 2323.73 / 647.3 * pow(tr, -0.15) + 1360.5 / 647.3 * pow(tr, 4) + 1762.0 / 647.3 * pow(tr, 19)
        + 19.361 / 647.3 * pow(1 - tr, -1.19);
    (void)units;
    *value = water + 2.971e-6 * c * c - 0.002826 * c - 0.001209 * a - 1.961e-5 * a * a + 1.296e-5 * a * c
        - 0.002777 * tca + 1.415e-5 * tca * a - 0.004928 * *cl - 0.002141 * *so4 - 0.003536 * *toc;
}

void BayerThermCond_F(LIQUOR_ARGS)
{
    double tr = reduced_t(*t);
    double water = -2.092 - 1.864 * pow(tr, 1.7) + 4.41 * pow(tr, 0.4) - 0.027 / pow(1 - tr, 0.3);
    double salts = -0.01 * *al / 51 + 0.020934 * (*tc / 53 - *al / 51) - 0.00756 * (*ta - *tc) / 106
        - 0.02 * *toc / 68 + 0.001163 * *so4 / 142 - 0.005466 * *cl / 58.4;
    (void)units; *value = water + water / 0.60320187 * salts;
}

/* Water's vapour pressure lowered by the dissolved salts' mole fraction (Raoult, with an activity
 * factor). */
void BayerPH2O_F(LIQUOR_ARGS)
{
    double tr = reduced_t(*t), c = *t, caustic = *tc, a = *al, alkali = *ta, organic = *toc;
    double sulfate = *so4, chloride = *cl;
    double water = exp(16.1805 + 10.518 * tr - 19.237 * log(tr) - 17.329 / (tr + 0.03756));
    double mass = 79.994 * (caustic / 105.988 - a / 101.961) + a * 163.94 / 101.961 + (alkali - caustic)
        + sulfate + chloride;
    double moles = 2 * (caustic / 105.988 - a / 101.961) + a * 163.94 / 8357.74317 + (alkali - caustic) / 105.988
        + sulfate / 142.042 + chloride / 58.443;
    if (organic > 0) {
        mass += 0.0125 * alkali + 3.16 * (organic - 0.0125 * alkali * 24.022 / 133.998);
        moles += 0.0125 * alkali / 133.998 + 0.0158 * (organic - 0.0125 * alkali * 24.022 / 133.998);
    }
    if (organic > 0 && sulfate > 0 && chloride > 0) { mass += 0.0237 * alkali; moles += 0.0237 * alkali / 59.6; }
    double mw = (liquor_density(25, alkali, caustic, a, organic, sulfate, chloride) * 1000 - mass) / 18.015;
    double wm = 2 * moles;
    double cm = wm / (wm + mw), gamma = 3.3697 - 0.2166 * pow(c / 375.8 + 1, 5.17);
    (void)units; *value = water * (1 - cm) * exp(-exp(gamma) * pow(cm, 2.961 + 0.001856 * c));
}

void BayerSpecEnth_F(LIQUOR_ARGS)
{
    (void)t; (void)ta; (void)tc; (void)al; (void)toc; (void)so4; (void)cl; (void)units; *value = 0;
}
