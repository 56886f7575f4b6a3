/* Stand-in for winscard.dll (PC/SC) with an ACS ACR1281U-C1 contactless reader and a
 * MIFARE Classic 1K card. One reader; a card is on it while the card image file exists
 * (env ALDERIX_CARD, default /tmp/alderix/card.bin: 64 blocks of 16 bytes, block 0 bytes 0..3
 * = UID, sector trailers = key A, access bits, key B). APDUs read and write that file.
 * Signatures follow the program's Declares as Mono marshals them: Integer = int32_t. */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>
#include <pthread.h>
#include <sys/stat.h>

#define OK 0
#define E_INVALID_HANDLE 0x80100003
#define E_INVALID_PARAMETER 0x80100004
#define E_INSUFFICIENT_BUFFER 0x80100008
#define E_UNKNOWN_READER 0x80100009
#define E_TIMEOUT 0x8010000A
#define E_NO_SMARTCARD 0x8010000C
#define W_REMOVED_CARD 0x80100069
#define ST_CHANGED 0x0002
#define ST_EMPTY 0x0010
#define ST_PRESENT 0x0020
#define MAXCARD 32

typedef struct { const char *name; void *user; int32_t cur; int32_t ev; int32_t atrlen; uint8_t atr[37]; } READERSTATE;
typedef struct { int32_t proto; int32_t pcilen; } IOREQ;
typedef struct { int used; int auth; dev_t dev; ino_t ino; } CARD;

static const char READER[] = "ACS ACR1281 1S Dual Reader PICC 0";
/* PC/SC part 3 ATR of a contactless storage card, standard MIFARE Classic 1K */
static const uint8_t ATR[] = {0x3B,0x8F,0x80,0x01,0x80,0x4F,0x0C,0xA0,0x00,0x00,0x03,0x06,0x03,0x00,0x01,0x00,0x00,0x00,0x00,0x6A};
static pthread_mutex_t mu = PTHREAD_MUTEX_INITIALIZER;
static int32_t lastctx = 0;
static uint8_t keys[32][6];
static int keyset[32];
static CARD cards[MAXCARD];

static const char *card_path(void) { const char *p = getenv("ALDERIX_CARD"); return (p && *p) ? p : "/tmp/alderix/card.bin"; }
static int card_stat(struct stat *st) { return stat(card_path(), st) == 0; }
static int valid_ctx(int32_t c) { return c > 0 && c <= lastctx; }

int32_t SCardEstablishContext(int32_t scope, int32_t r1, int32_t r2, int32_t *ctx)
{
    if (!ctx) return E_INVALID_PARAMETER;
    pthread_mutex_lock(&mu); *ctx = ++lastctx; pthread_mutex_unlock(&mu);
    return OK;
}

int32_t SCardReleaseContext(int32_t ctx) { return valid_ctx(ctx) ? OK : E_INVALID_HANDLE; }

int32_t SCardListReadersA(int32_t ctx, const char *groups, char *readers, int32_t *len)
{
    int32_t need = (int32_t)sizeof(READER) + 1;
    if (!valid_ctx(ctx)) return E_INVALID_HANDLE;
    if (!len) return E_INVALID_PARAMETER;
    if (readers) {
        if (*len < need) { *len = need; return E_INSUFFICIENT_BUFFER; }
        memcpy(readers, READER, sizeof(READER));
        readers[need - 1] = 0;
    }
    *len = need;
    return OK;
}

static int32_t reader_state(READERSTATE *s)
{
    struct stat st;
    if (!s->name || strcmp(s->name, READER) != 0) return -1;
    if (card_stat(&st)) {
        s->atrlen = sizeof(ATR);
        memcpy(s->atr, ATR, sizeof(ATR));
        return ST_PRESENT;
    }
    s->atrlen = 0;
    return ST_EMPTY;
}

int32_t SCardGetStatusChangeA(int32_t ctx, int32_t timeout, READERSTATE *rs, int32_t n)
{
    int32_t waited = 0, i, changed, now;
    if (!valid_ctx(ctx)) return E_INVALID_HANDLE;
    if (n < 0 || (n > 0 && !rs)) return E_INVALID_PARAMETER;
    for (;;) {
        changed = 0;
        for (i = 0; i < n; i++) {
            now = reader_state(&rs[i]);
            if (now < 0) return E_UNKNOWN_READER;
            if ((rs[i].cur & (ST_PRESENT | ST_EMPTY)) != now) { rs[i].ev = now | ST_CHANGED; changed = 1; }
            else rs[i].ev = now;
        }
        if (changed) return OK;
        if (timeout != -1 && waited >= timeout) return E_TIMEOUT;
        usleep(20000);
        waited += 20;
    }
}

int32_t SCardConnectA(int32_t ctx, const char *name, int32_t share, int32_t protos, int32_t *card, int32_t *proto)
{
    struct stat st;
    int i;
    if (!valid_ctx(ctx)) return E_INVALID_HANDLE;
    if (!name || !card || !proto) return E_INVALID_PARAMETER;
    if (strcmp(name, READER) != 0) return E_UNKNOWN_READER;
    if (!card_stat(&st)) return E_NO_SMARTCARD;
    pthread_mutex_lock(&mu);
    for (i = 0; i < MAXCARD && cards[i].used; i++) ;
    if (i == MAXCARD) { pthread_mutex_unlock(&mu); return 0x80100006; }
    cards[i].used = 1; cards[i].auth = -1; cards[i].dev = st.st_dev; cards[i].ino = st.st_ino;
    pthread_mutex_unlock(&mu);
    *card = i + 1;
    *proto = 2; /* T=1 */
    return OK;
}

int32_t SCardDisconnect(int32_t card, int32_t disposition)
{
    if (card < 1 || card > MAXCARD || !cards[card - 1].used) return E_INVALID_HANDLE;
    cards[card - 1].used = 0;
    return OK;
}

/* Handles one APDU of class FF against the image; returns the response length. */
static int apdu(CARD *c, const uint8_t *a, int n, uint8_t *r)
{
    uint8_t img[1024];
    FILE *f;
    int blk, len, sec, i, k;
    if (n < 4) return r[0] = 0x67, r[1] = 0, 2;
    if (a[0] != 0xFF) return r[0] = 0x6E, r[1] = 0, 2;
    f = fopen(card_path(), "r+b");
    if (!f) return -1;
    if (fread(img, 1, 1024, f) != 1024) { fclose(f); return r[0] = 0x64, r[1] = 0, 2; }
    blk = a[3];
    switch (a[1]) {
    case 0xCA: /* get UID */
        memcpy(r, img, 4); r[4] = 0x90; r[5] = 0; fclose(f); return 6;
    case 0x82: /* load key: FF 82 <structure> <keyNo> 06 <key> */
        if (n != 11 || a[4] != 6) break;
        if (a[3] >= 32 || (a[2] != 0x00 && a[2] != 0x20)) { fclose(f); return r[0] = 0x63, r[1] = 0, 2; }
        memcpy(keys[a[3]], a + 5, 6); keyset[a[3]] = 1;
        fclose(f); return r[0] = 0x90, r[1] = 0, 2;
    case 0x86: /* authenticate: FF 86 00 00 05 01 00 <block> <60|61> <keyNo> */
        if (n != 10 || a[4] != 5 || a[5] != 1) break;
        blk = a[7]; k = a[9];
        c->auth = -1;
        if (blk < 64 && (a[8] == 0x60 || a[8] == 0x61) && k < 32 && keyset[k]
            && memcmp(keys[k], img + (blk | 3) * 16 + (a[8] == 0x60 ? 0 : 10), 6) == 0) {
            c->auth = blk / 4;
            fclose(f); return r[0] = 0x90, r[1] = 0, 2;
        }
        fclose(f); return r[0] = 0x63, r[1] = 0, 2;
    case 0xB0: /* read binary: FF B0 00 <block> <len> */
        if (n != 5) break;
        len = a[4] ? a[4] : 16;
        sec = blk / 4;
        if (blk >= 64 || len % 16 || blk % 4 + len / 16 > 4) { fclose(f); return r[0] = 0x6A, r[1] = 0x82, 2; }
        if (c->auth != sec) { fclose(f); return r[0] = 0x69, r[1] = 0x82, 2; }
        memcpy(r, img + blk * 16, len);
        for (i = blk; i < blk + len / 16; i++)
            if (i % 4 == 3) memset(r + (i - blk) * 16, 0, 6); /* key A never reads back */
        r[len] = 0x90; r[len + 1] = 0; fclose(f); return len + 2;
    case 0xD6: /* update binary: FF D6 00 <block> <len> <data> */
        if (n < 5 || n != 5 + a[4]) break;
        len = a[4];
        sec = blk / 4;
        if (blk == 0 || blk >= 64 || len == 0 || len % 16 || blk % 4 + len / 16 > 4) { fclose(f); return r[0] = 0x6A, r[1] = 0x82, 2; }
        if (c->auth != sec) { fclose(f); return r[0] = 0x69, r[1] = 0x82, 2; }
        if (fseek(f, blk * 16, SEEK_SET) != 0 || fwrite(a + 5, 1, len, f) != (size_t)len) { fclose(f); return r[0] = 0x65, r[1] = 0x81, 2; }
        fclose(f); return r[0] = 0x90, r[1] = 0, 2;
    default:
        fclose(f); return r[0] = 0x6D, r[1] = 0, 2;
    }
    fclose(f); return r[0] = 0x67, r[1] = 0, 2;
}

int32_t SCardTransmit(int32_t card, const IOREQ *sreq, const uint8_t *sbuf, int32_t slen, IOREQ *rreq, uint8_t *rbuf, int32_t *rlen)
{
    uint8_t resp[64];
    struct stat st;
    CARD *c;
    int n;
    if (card < 1 || card > MAXCARD || !cards[card - 1].used) return E_INVALID_HANDLE;
    if (!sbuf || slen <= 0 || !rbuf || !rlen) return E_INVALID_PARAMETER;
    c = &cards[card - 1];
    pthread_mutex_lock(&mu);
    if (!card_stat(&st) || st.st_dev != c->dev || st.st_ino != c->ino) { pthread_mutex_unlock(&mu); return W_REMOVED_CARD; }
    n = apdu(c, sbuf, slen, resp);
    pthread_mutex_unlock(&mu);
    if (n < 0) return W_REMOVED_CARD;
    if (*rlen < n) { *rlen = n; return E_INSUFFICIENT_BUFFER; }
    memcpy(rbuf, resp, n);
    *rlen = n;
    return OK;
}
