/* Host shim, not part of the program: an LD_PRELOAD library for libgdiplus defect
 * mono/libgdiplus#716. After PrivateFontCollection.AddFontFile, libgdiplus never tells its Pango
 * font map that the fontconfig config changed, so a Font of the private family throws
 * "FontFamilyNotFound". This remembers each (config, font map) pair that libgdiplus sets and,
 * after each FcConfigAppFontAddFile on a config, calls pango_fc_font_map_config_changed on its
 * map. stubs/run builds it with gcc when it is missing. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stddef.h>

typedef int FcBool;
typedef struct _FcConfig FcConfig;
typedef struct _PangoFcFontMap PangoFcFontMap;

#define PAIRS 256
static struct { FcConfig *config; PangoFcFontMap *map; } pairs[PAIRS];
static int count;

static void *real(const char *lib, const char *name)
{
    void *f = dlsym(RTLD_NEXT, name);
    if (!f) {
        void *h = dlopen(lib, RTLD_LAZY);
        if (h) f = dlsym(h, name);
    }
    return f;
}

void pango_fc_font_map_set_config(PangoFcFontMap *map, FcConfig *config)
{
    static void (*set_config)(PangoFcFontMap *, FcConfig *);
    if (!set_config) set_config = real("libpangoft2-1.0.so.0", "pango_fc_font_map_set_config");
    set_config(map, config);
    pairs[count % PAIRS].config = config;
    pairs[count % PAIRS].map = map;
    count++;
}

FcBool FcConfigAppFontAddFile(FcConfig *config, const unsigned char *file)
{
    static FcBool (*add_file)(FcConfig *, const unsigned char *);
    static void (*config_changed)(PangoFcFontMap *);
    if (!add_file) add_file = real("libfontconfig.so.1", "FcConfigAppFontAddFile");
    if (!config_changed) config_changed = real("libpangoft2-1.0.so.0", "pango_fc_font_map_config_changed");
    FcBool ok = add_file(config, file);
    /* Newest first: every paint makes a new collection, and so a new pair. */
    for (int i = count - 1; i >= 0 && i >= count - PAIRS; i--) {
        if (pairs[i % PAIRS].config == config) {
            if (config_changed) config_changed(pairs[i % PAIRS].map);
            break;
        }
    }
    return ok;
}
