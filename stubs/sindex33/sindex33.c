/*
 * Stand-in for the native site-index library SINDEX33.DLL, which 002_Woodlot4 and 003_TIPSYcsv
 * call through Declare/DllImport (modSIndex.vb). It is not that library: it holds its own table
 * of species and one simple curve family of its own, and only the entry points the programs
 * call. Built by sindex33.targets into libsindex33.so; each exe's App.config maps both
 * spellings of the name to it with <dllmap>.
 *
 * Each species has one curve (curve index = species index), for height, site index and years
 * to breast height. Site index (SI) is the height in metres at breast-height age 50.
 *   breast-height age b >= 0:  H = 1.3 + (SI - 1.3) * f(b) / f(50),  f(b) = (1 - exp(-k b))^p
 *   years to breast height:    y2bh = 2 + c / SI
 *   total age t = b + y2bh; below breast height (t < y2bh) the height rises in a straight
 *   line from 0 to 1.3 m.
 * Errors are the negative SI_ERR_ codes of the callers' tables.
 */
#include <math.h>
#include <stdio.h>
#include <string.h>
#include <strings.h>

#define SI_ERR_LT13 (-1)     /* site index or height not above breast height */
#define SI_ERR_NO_ANS (-4)   /* no answer: age or height out of range, end of a list */
#define SI_ERR_CURVE (-5)    /* unknown curve */
#define SI_ERR_FIZ (-7)      /* neither coast 'C' nor interior 'I' */
#define SI_ERR_SPEC (-10)    /* unknown species */
#define SI_ERR_AGE_TYPE (-11)
#define SI_ERR_ESTAB (-12)

#define BH 1.3               /* breast height, m */
#define SI_MAX 100.0         /* largest site index searched for */

static const struct species {
    const char *code, *name;
    double k, p, c;          /* curve shape k, p and years-to-breast-height constant c */
} spec[] = {
    {"AC", "poplar", 0.040, 1.20, 120},
    {"ACT", "black cottonwood", 0.040, 1.20, 110},
    {"AT", "trembling aspen", 0.045, 1.25, 110},
    {"BA", "amabilis fir", 0.025, 1.40, 250},
    {"BG", "grand fir", 0.030, 1.35, 200},
    {"BL", "subalpine fir", 0.022, 1.40, 280},
    {"CW", "western redcedar", 0.025, 1.30, 220},
    {"DR", "red alder", 0.050, 1.15, 90},
    {"EP", "paper birch", 0.040, 1.20, 130},
    {"FD", "Douglas-fir", 0.030, 1.30, 180},
    {"FDC", "coastal Douglas-fir", 0.032, 1.30, 170},
    {"FDI", "interior Douglas-fir", 0.028, 1.35, 200},
    {"HM", "mountain hemlock", 0.020, 1.45, 300},
    {"HW", "western hemlock", 0.030, 1.30, 200},
    {"LW", "western larch", 0.035, 1.25, 150},
    {"MB", "bigleaf maple", 0.040, 1.20, 120},
    {"PJ", "jack pine", 0.035, 1.20, 140},
    {"PL", "lodgepole pine", 0.035, 1.25, 150},
    {"PLI", "interior lodgepole pine", 0.034, 1.25, 160},
    {"PW", "western white pine", 0.028, 1.35, 190},
    {"PY", "ponderosa pine", 0.025, 1.30, 220},
    {"SB", "black spruce", 0.022, 1.35, 280},
    {"SE", "Engelmann spruce", 0.024, 1.40, 260},
    {"SS", "Sitka spruce", 0.030, 1.30, 190},
    {"SW", "white spruce", 0.026, 1.40, 240},
    {"SX", "hybrid spruce", 0.025, 1.40, 250},
    {"YC", "yellow-cedar", 0.020, 1.40, 300},
};
#define NSPEC ((short)(sizeof spec / sizeof spec[0]))

static int bad(short i) { return i < 0 || i >= NSPEC; }

static double f(const struct species *s, double b) { return pow(1 - exp(-s->k * b), s->p); }

static double y2bh(const struct species *s, double si) { return 2 + s->c / si; }

/* Height at total age t (t >= 0) for site index si and years to breast height yb. */
static double height(const struct species *s, double t, double si, double yb)
{
    if (t < yb) return BH * t / yb;
    return BH + (si - BH) * f(s, t - yb) / f(s, 50);
}

short Sindex_VersionNumber(void) { return 100; }

short Sindex_FirstSpecies(void) { return 0; }

short Sindex_NextSpecies(short si)
{
    if (bad(si)) return SI_ERR_SPEC;
    return si + 1 < NSPEC ? si + 1 : SI_ERR_NO_ANS;
}

const char *Sindex_SpecCode(short si) { return bad(si) ? "" : spec[si].code; }

const char *Sindex_SpecName(short si) { return bad(si) ? "" : spec[si].name; }

static short find(const char *code)
{
    for (short i = 0; i < NSPEC; i++)
        if (strcasecmp(code, spec[i].code) == 0) return i;
    return SI_ERR_NO_ANS;
}

/* The coast ('C') or interior ('I') species for a code: the code with that letter added where
 * such a species exists (FD and 'C' give FDC), else the code itself. */
short Sindex_SpecRemap(const char *code, char fiz)
{
    char both[16];
    short i;
    if (fiz != 'C' && fiz != 'c' && fiz != 'I' && fiz != 'i') return SI_ERR_FIZ;
    if (code == NULL) return SI_ERR_NO_ANS;
    snprintf(both, sizeof both, "%s%c", code, fiz);
    i = find(both);
    return i >= 0 ? i : find(code);
}

short Sindex_FirstCurve(short si) { return bad(si) ? SI_ERR_SPEC : si; }

short Sindex_NextCurve(short si, short ci)
{
    if (bad(si)) return SI_ERR_SPEC;
    return ci == si ? SI_ERR_NO_ANS : SI_ERR_CURVE;
}

short Sindex_DefCurve(short si) { return bad(si) ? SI_ERR_SPEC : si; }

short Sindex_DefCurveEst(short si, short estab)
{
    if (estab != 0 && estab != 1) return SI_ERR_ESTAB;
    return Sindex_DefCurve(si);
}

/* No species has a growth-intercept curve here. */
short Sindex_DefGICurve(short si) { return bad(si) ? SI_ERR_SPEC : SI_ERR_NO_ANS; }

short Sindex_CurveUse(short ci) { return bad(ci) ? SI_ERR_CURVE : 1 | 2 | 4; }

const char *Sindex_CurveName(short ci)
{
    static char buf[80];
    if (bad(ci)) return "";
    snprintf(buf, sizeof buf, "%s stand-in curve", spec[ci].name);
    return buf;
}

const char *Sindex_CurveSource(short ci) { return bad(ci) ? "" : "sindex33 stand-in"; }

const char *Sindex_CurveNotes(short ci)
{
    static char buf[160];
    if (bad(ci)) return "";
    snprintf(buf, sizeof buf, "H = 1.3 + (SI - 1.3) f(b) / f(50), f(b) = (1 - exp(-%.3f b))^%.2f;"
             " y2bh = 2 + %.0f / SI", spec[ci].k, spec[ci].p, spec[ci].c);
    return buf;
}

int Sindex_Y2BH(short ci, double si, double *yb)
{
    if (bad(ci)) return SI_ERR_CURVE;
    if (si <= BH) return SI_ERR_LT13;
    *yb = y2bh(&spec[ci], si);
    return 0;
}

int Sindex_AgeSIToHt(short ci, double age, short ageType, double si, double yb, double *ht)
{
    double t = ageType == 1 ? age + yb : age;
    if (bad(ci)) return SI_ERR_CURVE;
    if (ageType != 0 && ageType != 1) return SI_ERR_AGE_TYPE;
    if (si <= BH) return SI_ERR_LT13;
    if (age < 0 || yb < 0) return SI_ERR_NO_ANS;
    *ht = height(&spec[ci], t, si, yb);
    return 0;
}

int Sindex_HtSIToAge(short ci, double ht, short ageType, double si, double yb, double *age)
{
    const struct species *s;
    double t, r;
    if (bad(ci)) return SI_ERR_CURVE;
    s = &spec[ci];
    if (ageType != 0 && ageType != 1) return SI_ERR_AGE_TYPE;
    if (si <= BH || (ht < BH && ageType == 1)) return SI_ERR_LT13;
    if (ht < 0 || yb < 0) return SI_ERR_NO_ANS;
    if (ht < BH) {
        t = yb * ht / BH;
    } else {
        r = (ht - BH) / (si - BH) * f(s, 50);
        if (r >= 1) return SI_ERR_NO_ANS;   /* taller than the curve ever grows */
        t = yb - log(1 - pow(r, 1 / s->p)) / s->k;
    }
    *age = ageType == 1 ? t - yb : t;
    return 0;
}

/* From a breast-height age the site index follows directly; from a total age it is searched
 * for, since the years to breast height depend on it. Both estimate types give the same. */
int Sindex_HtAgeToSI(short ci, double age, short ageType, double ht, short estimate, double *si)
{
    const struct species *s;
    double lo = BH, hi = SI_MAX, mid;
    (void)estimate;
    if (bad(ci)) return SI_ERR_CURVE;
    s = &spec[ci];
    if (ageType != 0 && ageType != 1) return SI_ERR_AGE_TYPE;
    if (ht <= BH) return SI_ERR_LT13;
    if (age <= 0) return SI_ERR_NO_ANS;
    if (ageType == 1) {
        *si = BH + (ht - BH) * f(s, 50) / f(s, age);
        return 0;
    }
    if (height(s, age, hi, y2bh(s, hi)) < ht) return SI_ERR_NO_ANS;
    for (int i = 0; i < 100; i++) {
        mid = (lo + hi) / 2;
        if (height(s, age, mid, y2bh(s, mid)) < ht) lo = mid; else hi = mid;
    }
    *si = (lo + hi) / 2;
    return 0;
}

int Sindex_AgeToAge(short ci, double age, short ageType, double yb, double *age2, short ageType2)
{
    double t = ageType == 1 ? age + yb : age;
    if (bad(ci)) return SI_ERR_CURVE;
    if ((ageType != 0 && ageType != 1) || (ageType2 != 0 && ageType2 != 1)) return SI_ERR_AGE_TYPE;
    if (age < 0 || (ageType2 == 1 && t < yb)) return SI_ERR_NO_ANS;
    *age2 = ageType2 == 1 ? t - yb : t;
    return 0;
}
