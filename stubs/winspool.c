/* A small native stand-in for winspool.drv on non-Windows systems, for RawPrinterHelper's
   DllImports. Each RAW job becomes one file in the folder named by the environment variable
   VALVONIA_SPOOL: job-<printer>-<time>-<pid>-<counter>.prn, sortable in job order. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>
#include <unistd.h>

typedef struct {
    char printer[256];
    FILE *job;
} Printer;

static int counter;

int OpenPrinterA(const char *name, void **handle, void *defaults)
{
    const char *spool = getenv("VALVONIA_SPOOL");
    Printer *p;
    char *c;

    *handle = NULL;
    if (spool == NULL || *spool == 0)
        return 0;
    p = calloc(1, sizeof(Printer));
    snprintf(p->printer, sizeof p->printer, "%s", name ? name : "");
    for (c = p->printer; *c; c++)
        if (*c == '/')
            *c = '_';
    *handle = p;
    return 1;
}

int ClosePrinter(Printer *p)
{
    if (p == NULL)
        return 0;
    if (p->job)
        fclose(p->job);
    free(p);
    return 1;
}

/* The document info (DOC_INFO_1A) is not needed. */
int StartDocPrinterA(Printer *p, int level, void *docinfo)
{
    char path[4096];
    struct timespec ts;
    char stamp[32];

    clock_gettime(CLOCK_REALTIME, &ts);
    strftime(stamp, sizeof stamp, "%Y%m%d%H%M%S", gmtime(&ts.tv_sec));
    counter++;
    snprintf(path, sizeof path, "%s/job-%s-%s%09ld-%d-%06d.prn", getenv("VALVONIA_SPOOL"),
             p->printer, stamp, ts.tv_nsec, (int)getpid(), counter);
    p->job = fopen(path, "wb");
    return p->job ? counter : 0;
}

int EndDocPrinter(Printer *p)
{
    if (p->job == NULL)
        return 0;
    fclose(p->job);
    p->job = NULL;
    return 1;
}

int StartPagePrinter(Printer *p)
{
    return p->job != NULL;
}

int EndPagePrinter(Printer *p)
{
    return p->job != NULL;
}

int WritePrinter(Printer *p, const void *bytes, int count, int *written)
{
    *written = 0;
    if (p->job == NULL)
        return 0;
    *written = (int)fwrite(bytes, 1, count, p->job);
    return *written == count;
}
