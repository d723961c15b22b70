/* Fix for Debian's libgdiplus 6.1, preloaded with LD_PRELOAD: it never tells Pango that a font
   file was added to a PrivateFontCollection, so fonts made from the collection aren't found.
   This remembers the Pango font map of each FcConfig and, after a file is added to that
   config, tells the map that its config changed. */
#define _GNU_SOURCE
#include <dlfcn.h>

#define SLOTS 256

static void *configs[SLOTS], *maps[SLOTS];
static int next;

void pango_fc_font_map_set_config(void *map, void *config)
{
    static void (*real)(void *, void *);
    int i;
    if (!real)
        real = (void (*)(void *, void *))dlsym(RTLD_NEXT, "pango_fc_font_map_set_config");
    for (i = 0; i < SLOTS && configs[i] != config; i++)
        ;
    if (i == SLOTS)
        i = next++ % SLOTS;
    configs[i] = config;
    maps[i] = map;
    real(map, config);
}

int FcConfigAppFontAddFile(void *config, const unsigned char *file)
{
    static int (*real)(void *, const unsigned char *);
    static void (*changed)(void *);
    int ok, i;
    if (!real)
        real = (int (*)(void *, const unsigned char *))dlsym(RTLD_NEXT, "FcConfigAppFontAddFile");
    if (!changed)
        changed = (void (*)(void *))dlsym(RTLD_DEFAULT, "pango_fc_font_map_config_changed");
    ok = real(config, file);
    for (i = 0; i < SLOTS; i++)
        if (config && configs[i] == config && changed)
            changed(maps[i]);
    return ok;
}
