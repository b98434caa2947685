/* Stand-in for HuginAlpha.dll, the driver of the Hugin ALPHA (Air 425TX) cash register, which is
 * Windows only. Built by gcc as libHuginAlpha.so, which Mono loads for DllImport "HuginAlpha.dll".
 * Only the two calls the program makes (hugin_Alpha.Plu_Gonder):
 *   gpSetIni()  reads HuginAlpha.ini (current folder, else the library's folder):
 *               Dosya=<PLU file the program wrote>, Kasa=<file that stands for the register's memory>;
 *               without an ini: HuginAlpha.txt and HuginAlpha.mem in the current folder.
 *   gfiProgramPluClearStockWrite(&reg)  clears the register's PLU table and writes every line of the
 *               PLU file: barcode(14),name(19),002,000,124,004,000,0(14),dept(2),price in cents(10).
 *               Returns 0 when all were written, 2 when the PLU file cannot be read, 3 when the
 *               register file cannot be written, 4 on a malformed line (nothing is written then). */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <libgen.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <ctype.h>

static char plu_dosya[1024] = "HuginAlpha.txt";
static char kasa_dosya[1024] = "HuginAlpha.mem";

static void kirp(char *s) {
    size_t n = strlen(s);
    while (n > 0 && (s[n - 1] == '\r' || s[n - 1] == '\n')) s[--n] = 0;
}

static int ini_oku(const char *yol) {
    FILE *f = fopen(yol, "r");
    char satir[1200];
    if (!f) return 0;
    while (fgets(satir, sizeof satir, f)) {
        kirp(satir);
        if (strncmp(satir, "Dosya=", 6) == 0) snprintf(plu_dosya, sizeof plu_dosya, "%s", satir + 6);
        if (strncmp(satir, "Kasa=", 5) == 0) snprintf(kasa_dosya, sizeof kasa_dosya, "%s", satir + 5);
    }
    fclose(f);
    return 1;
}

void gpSetIni(void) {
    Dl_info bilgi;
    char yol[1024];
    strcpy(plu_dosya, "HuginAlpha.txt");
    strcpy(kasa_dosya, "HuginAlpha.mem");
    if (ini_oku("HuginAlpha.ini")) return;
    if (dladdr((void *)gpSetIni, &bilgi) && bilgi.dli_fname) {
        snprintf(yol, sizeof yol, "%s", bilgi.dli_fname);
        char dizin[1024];
        snprintf(dizin, sizeof dizin, "%s/HuginAlpha.ini", dirname(yol));
        ini_oku(dizin);
    }
}

static int rakam(const char *s, size_t n) {
    if (strlen(s) != n) return 0;
    for (size_t i = 0; i < n; i++) if (!isdigit((unsigned char)s[i])) return 0;
    return 1;
}

short gfiProgramPluClearStockWrite(short *RegID) {
    FILE *f = fopen(plu_dosya, "r");
    char satir[512];
    char *kayitlar = NULL;
    size_t boy = 0;
    int adet = 0;
    if (!f) return 2;
    while (fgets(satir, sizeof satir, f)) {
        char *alan[11];
        int n = 0;
        kirp(satir);
        if (satir[0] == 0) continue;
        for (char *p = satir, *q; n < 11; p = q + 1) {
            alan[n++] = p;
            q = strchr(p, ',');
            if (!q) break;
            *q = 0;
        }
        if (n != 10 || strlen(alan[0]) != 14 || !rakam(alan[8], 2) || !rakam(alan[9], 10)) {
            fclose(f);
            free(kayitlar);
            return 4;
        }
        char kayit[128];
        int k = snprintf(kayit, sizeof kayit, "%s|%s|%s|%ld\n", alan[0], alan[1], alan[8], strtol(alan[9], NULL, 10));
        kayitlar = realloc(kayitlar, boy + k + 1);
        memcpy(kayitlar + boy, kayit, k + 1);
        boy += k;
        adet++;
    }
    fclose(f);
    FILE *o = fopen(kasa_dosya, "w");
    if (!o) { free(kayitlar); return 3; }
    fprintf(o, "KASA %d PLU %d\n", RegID ? *RegID : 0, adet);
    if (kayitlar) fputs(kayitlar, o);
    fclose(o);
    free(kayitlar);
    return 0;
}
