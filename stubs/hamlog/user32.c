/*
 * Stand-in for HAMLOG (Turbo HAMLOG for Windows), the logging program that JT_Linker's sendHamlog
 * drives through user32. It is not HAMLOG: it is the user32 library that Mono loads for the
 * program's Declare statements (FindWindowA, SendMessageA, SetForegroundWindow), and it does
 * HAMLOG's side of the WM_COPYDATA interface (shared/hamlog-api.md).
 *
 * HAMLOG "runs" while the environment variable HAMLOG_RECORD names a file. Every WM_COPYDATA
 * message appends one line to that file:
 *     MSG <command> <option bits in hex> <text, line feeds written as \n>
 * and the input record is kept as HAMLOG keeps it: 16 clears it, 15 puts all fields, 18 saves it
 * as one line
 *     QSO <field 1>|<field 2>|...|<field 15>
 * Get commands (100 and up) get no reply, as when HAMLOG finds nothing.
 * Build: gcc -shared -fPIC -o libuser32.so user32.c
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <stdint.h>

#define WM_COPYDATA 0x4A
#define HAMLOG_WINDOW 0x1234
#define FIELDS 16

typedef struct {
    intptr_t dwData;
    int32_t cbData;
    const char *lpData;
} COPYDATASTRUCT;

static char record[FIELDS][256];

static const char *record_file(void) {
    const char *p = getenv("HAMLOG_RECORD");
    return (p && *p) ? p : NULL;
}

int FindWindowA(const char *className, const char *windowName) {
    (void)windowName;
    if (!record_file() || !className || strcmp(className, "TThwin") != 0) return 0;
    return HAMLOG_WINDOW;
}

int SetForegroundWindow(int hWnd) {
    (void)hWnd;
    return 1;
}

static void put_all(const char *text) {
    /* The record is LF-separated and starts with an empty line 0. */
    memset(record, 0, sizeof record);
    int field = 0;
    size_t n = 0;
    for (const char *c = text; *c && field < FIELDS; c++) {
        if (*c == '\n') { field++; n = 0; continue; }
        if (n < sizeof record[0] - 1) record[field][n++] = *c;
    }
}

int SendMessageA(int hWnd, int msg, intptr_t wParam, COPYDATASTRUCT *cds) {
    (void)wParam;
    const char *path = record_file();
    if (!path || hWnd != HAMLOG_WINDOW || msg != WM_COPYDATA || !cds) return 0;
    int command = cds->dwData & 0xFFFF;
    unsigned options = (unsigned)cds->dwData & 0xFFFF0000u;
    const char *text = cds->lpData ? cds->lpData : "";
    FILE *f = fopen(path, "a");
    if (!f) return 0;
    fprintf(f, "MSG %d 0x%08X ", command, options);
    for (const char *c = text; *c; c++) {
        if (*c == '\n') fputs("\\n", f);
        else if (*c != '\r') fputc(*c, f);
    }
    fputc('\n', f);
    if (command == 16) memset(record, 0, sizeof record);
    else if (command == 15) put_all(text);
    else if (command == 18) {
        fputs("QSO ", f);
        for (int i = 1; i < FIELDS; i++) fprintf(f, "%s%s", record[i], i < FIELDS - 1 ? "|" : "\n");
    }
    fclose(f);
    return HAMLOG_WINDOW;
}
