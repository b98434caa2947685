/* Stand-in for SharpCom, the Sharp ER-A495T transfer program that SEAN.BAT and SPLU.BAT start
 * (Windows only). Usage: SharpCom FILE. It reads the file the program wrote (Shrean.Txt: EAN items,
 * Shrplu.Txt: PLU items), checks the header line and every record against the header's field
 * widths, and "sends" the accepted records to the register: FILE's name with .Mem stands for the
 * register's item table and is rewritten. Rejected lines go to FILE's name with .Err, as the real
 * program reports them; the exit code is the number of rejected lines. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <ctype.h>

static void kirp(char *s) {
    size_t n = strlen(s);
    while (n > 0 && (s[n - 1] == '\r' || s[n - 1] == '\n')) s[--n] = 0;
}

/* Record: code(w1) ' ' dept+flags(w2) ' ' price(8 digits) ' ' name(16; bytes vary with the code page). */
static int uygun(const char *s, int w1, int w2) {
    int n = (int)strlen(s);
    if (n < w1 + 1 + w2 + 1 + 8 + 1 + 1) return 0;
    if (s[w1] != ' ' || s[w1 + 1 + w2] != ' ' || s[w1 + 1 + w2 + 9] != ' ') return 0;
    for (int i = 0; i < w1 + 1 + w2 + 9; i++)
        if (i != w1 && i != w1 + 1 + w2 && !isdigit((unsigned char)s[i])) return 0;
    return 1;
}

static void ad_degis(char *hedef, size_t boy, const char *yol, const char *uzanti) {
    snprintf(hedef, boy, "%s", yol);
    char *nokta = strrchr(hedef, '.');
    char *bolu = strrchr(hedef, '/');
    if (nokta && (!bolu || nokta > bolu)) *nokta = 0;
    strncat(hedef, uzanti, boy - strlen(hedef) - 1);
}

int main(int argc, char **argv) {
    char satir[512], mem[1024], err[1024];
    int w1, w2, hata = 0, no = 0;
    if (argc < 2) { fprintf(stderr, "SharpCom FILE\n"); return 255; }
    FILE *f = fopen(argv[1], "r");
    if (!f) { perror(argv[1]); return 255; }
    ad_degis(mem, sizeof mem, argv[1], ".Mem");
    ad_degis(err, sizeof err, argv[1], ".Err");
    FILE *m = fopen(mem, "w");
    FILE *e = NULL;
    if (!m) { perror(mem); fclose(f); return 255; }
    if (!fgets(satir, sizeof satir, f)) satir[0] = 0;
    kirp(satir);
    if (strncmp(satir, "(31-10000,", 10) == 0) { w1 = 14; w2 = 14; }
    else if (strncmp(satir, "(11-01000,", 10) == 0) { w1 = 6; w2 = 16; }
    else {
        e = fopen(err, "w");
        if (e) { fprintf(e, "1: unknown header %s\n", satir); fclose(e); }
        fclose(f); fclose(m);
        return 1;
    }
    no = 1;
    while (fgets(satir, sizeof satir, f)) {
        no++;
        kirp(satir);
        if (uygun(satir, w1, w2)) {
            fprintf(m, "%s\n", satir);
        } else {
            if (!e) e = fopen(err, "w");
            if (e) fprintf(e, "%d: %s\n", no, satir);
            hata++;
        }
    }
    fclose(f);
    fclose(m);
    if (e) fclose(e);
    return hata;
}
