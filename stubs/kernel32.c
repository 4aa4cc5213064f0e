/* Stand-in for kernel32.dll on Linux (Mono): the global atom table of GlobalAddAtomA and
   GlobalDeleteAtom, which the settings form uses for its hotkey ids. */
#include <stdlib.h>
#include <string.h>
#include <strings.h>

#define FIRST_ATOM 0xC000
#define ATOM_COUNT 0x3FFF

static char *names[ATOM_COUNT];

/* Gives a new name the next free atom from 0xC000 up, and a name already held its own atom. */
unsigned short GlobalAddAtomA(const char *name)
{
    int i, free_slot = -1;
    for (i = 0; i < ATOM_COUNT; i++) {
        if (names[i] && strcasecmp(names[i], name) == 0)
            return FIRST_ATOM + i;
        if (!names[i] && free_slot < 0)
            free_slot = i;
    }
    if (free_slot < 0)
        return 0;
    names[free_slot] = strdup(name);
    return FIRST_ATOM + free_slot;
}

/* Frees the atom; returns 0 on success and the atom itself when it was not held. */
unsigned short GlobalDeleteAtom(unsigned short atom)
{
    int i = atom - FIRST_ATOM;
    if (i < 0 || i >= ATOM_COUNT || !names[i])
        return atom;
    free(names[i]);
    names[i] = NULL;
    return 0;
}
