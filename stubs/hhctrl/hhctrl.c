/* Stand-in for the help viewer hhctrl.ocx: only HtmlHelpA, the entry point the IDE declares. Built as
   libhhctrl.so and mapped for "hhctrl.ocx" by a Mono dllmap. It opens no viewer: each call that asks
   to show help is written as one line to standard error, and appended to the file named by the
   environment variable HHCTRL_LOG when that is set, with the help file, the command by name and the
   topic id, keyword or page asked for. It then answers with its one help window's handle (non-zero),
   as the viewer does when it shows the help; any other command gets 0. */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define HH_DISPLAY_TOPIC 0
#define HH_DISPLAY_TOC 1
#define HH_DISPLAY_INDEX 2
#define HH_HELP_CONTEXT 15

#define HELP_WINDOW 0x4848

static void log_line(const char *line)
{
    fprintf(stderr, "%s\n", line);
    const char *log = getenv("HHCTRL_LOG");
    if (log && *log) {
        FILE *f = fopen(log, "a");
        if (f) {
            fprintf(f, "%s\n", line);
            fclose(f);
        }
    }
}

/* data is a topic or keyword string (or none) for the display commands and a context number for
   HH_HELP_CONTEXT. The IDE passes a 32-bit Integer 0 where it means none, so only its low half is
   looked at for that. */
int HtmlHelpA(void *hwnd, const char *file, int cmd, intptr_t data)
{
    const char *names[] = { "HH_DISPLAY_TOPIC", "HH_DISPLAY_TOC", "HH_DISPLAY_INDEX" };
    char line[2048], path[1024];
    const char *page = "", *window = "";
    (void)hwnd;

    /* "file.chm::/page.htm>window" names a page and a window inside the help file. */
    snprintf(path, sizeof path, "%s", file ? file : "");
    char *sep = strstr(path, "::");
    if (sep) {
        *sep = 0;
        page = sep + 2;
        char *w = strchr(page, '>');
        if (w) {
            *w = 0;
            window = w + 1;
        }
    }

    if (cmd == HH_HELP_CONTEXT)
        snprintf(line, sizeof line, "hhctrl: HH_HELP_CONTEXT file=\"%s\" id=%d", path, (int)data);
    else if (cmd >= HH_DISPLAY_TOPIC && cmd <= HH_DISPLAY_INDEX) {
        const char *arg = (int32_t)data != 0 ? (const char *)data : "";
        snprintf(line, sizeof line, "hhctrl: %s file=\"%s\"%s%s%s%s%s%s%s%s", names[cmd], path,
                 *page ? " page=\"" : "", page, *page ? "\"" : "", *window ? " window=" : "", window,
                 *arg ? (cmd == HH_DISPLAY_INDEX ? " keyword=\"" : " topic=\"") : "", arg, *arg ? "\"" : "");
    } else {
        snprintf(line, sizeof line, "hhctrl: command %d file=\"%s\" not shown", cmd, path);
        log_line(line);
        return 0;
    }
    log_line(line);
    return HELP_WINDOW;
}
