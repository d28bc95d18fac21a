/*
 * Stand-in for the Windows hotkey calls of user32 and the atom calls of kernel32, which Mono
 * binds to libuser32.so and libkernel32.so beside the program. This one file is built as both.
 * There is no desktop here to send key presses: RegisterHotKey only records the hotkey and says
 * so on standard output; a press reaches the program as a WM_HOTKEY message to its main window.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define FIRST_ATOM 0xC000
#define MAX_ENTRIES 256

static char *atoms[MAX_ENTRIES];

static struct { int used; void *window; int id; } hotkeys[MAX_ENTRIES];

int GlobalAddAtom(const char *name)
{
    int free_slot = -1;
    for (int i = 0; i < MAX_ENTRIES; i++) {
        if (atoms[i] && strcmp(atoms[i], name) == 0)
            return FIRST_ATOM + i;
        if (!atoms[i] && free_slot < 0)
            free_slot = i;
    }
    if (free_slot < 0)
        return 0;
    atoms[free_slot] = strdup(name);
    return FIRST_ATOM + free_slot;
}

int GlobalDeleteAtom(int atom)
{
    int i = atom - FIRST_ATOM;
    if (i >= 0 && i < MAX_ENTRIES && atoms[i]) {
        free(atoms[i]);
        atoms[i] = NULL;
    }
    return 0;
}

int RegisterHotKey(void *window, int id, int modifiers, int key)
{
    for (int i = 0; i < MAX_ENTRIES; i++) {
        if (!hotkeys[i].used) {
            hotkeys[i].used = 1;
            hotkeys[i].window = window;
            hotkeys[i].id = id;
            printf("[hotkey] registered id %d, modifiers %d, key %d\n", id, modifiers, key);
            fflush(stdout);
            return 1;
        }
    }
    return 0;
}

int UnregisterHotKey(int window, int id)
{
    for (int i = 0; i < MAX_ENTRIES; i++) {
        if (hotkeys[i].used && hotkeys[i].id == id && (int)(long)hotkeys[i].window == window) {
            hotkeys[i].used = 0;
            printf("[hotkey] released id %d\n", id);
            fflush(stdout);
            return 1;
        }
    }
    return 0;
}
