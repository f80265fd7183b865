/* Stand-in for the native licence library (TorlalioLicense32/64.dll of the licence tool,
 * CaldarexPLMLicense32/64.dll of the main program), which can't be had here.
 * It refuses every key: the result block says "not valid" and the return code is non-zero. */
typedef struct { int Serial, Version, Type, Valid, Time, Remain; } VerifyKey;

static int refuse(VerifyKey *st) { if (st) st->Valid = 0; return 1; }

int VerifyKey32GUI(VerifyKey *st, const char *key, const char *reg, const char *version, const char *type, const char *nag) { return refuse(st); }
int VerifyKey64GUI(VerifyKey *st, const char *key, const char *reg, const char *version, const char *type, const char *nag) { return refuse(st); }
