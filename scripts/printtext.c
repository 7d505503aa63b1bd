/*
 * Mono fix, loaded with LD_PRELOAD into mono; not part of the program.
 * libgdiplus (6.1, Debian's) places DrawString text on a PostScript page, which is how Mono
 * prints, without converting the page unit: the printer's unit is 1/100 inch and the text origin
 * is taken as points, so every line lands 100/72 times further from the page's corner than the
 * lines and boxes drawn with it, and the lowest lines fall off the page. Just before libgdiplus
 * shows a text layout on a PostScript surface, this moves the current point from 1/100 inch to
 * points; text on the screen, in print preview and in images is left as it is. It assumes the
 * printing page unit, GraphicsUnit.Display, which is the one Mono's PrintPage hands over.
 * Cairo's functions are looked up when first needed, so no cairo headers are required.
 */
#define _GNU_SOURCE
#include <dlfcn.h>

typedef struct _cairo cairo_t;
typedef struct _cairo_surface cairo_surface_t;
typedef struct _PangoLayout PangoLayout;

#define CAIRO_SURFACE_TYPE_PS 2

void pango_cairo_show_layout(cairo_t *cr, PangoLayout *layout)
{
    static void (*show_layout)(cairo_t *, PangoLayout *);
    static cairo_surface_t *(*get_target)(cairo_t *);
    static int (*get_type)(cairo_surface_t *);
    static int (*has_current_point)(cairo_t *);
    static void (*get_current_point)(cairo_t *, double *, double *);
    static void (*move_to)(cairo_t *, double, double);
    double x, y;

    if (!show_layout) {
        show_layout = (void (*)(cairo_t *, PangoLayout *))dlsym(RTLD_NEXT, "pango_cairo_show_layout");
        get_target = (cairo_surface_t *(*)(cairo_t *))dlsym(RTLD_DEFAULT, "cairo_get_target");
        get_type = (int (*)(cairo_surface_t *))dlsym(RTLD_DEFAULT, "cairo_surface_get_type");
        has_current_point = (int (*)(cairo_t *))dlsym(RTLD_DEFAULT, "cairo_has_current_point");
        get_current_point = (void (*)(cairo_t *, double *, double *))dlsym(RTLD_DEFAULT, "cairo_get_current_point");
        move_to = (void (*)(cairo_t *, double, double))dlsym(RTLD_DEFAULT, "cairo_move_to");
    }
    if (get_type(get_target(cr)) == CAIRO_SURFACE_TYPE_PS && has_current_point(cr)) {
        get_current_point(cr, &x, &y);
        move_to(cr, x * 72.0 / 100.0, y * 72.0 / 100.0);
    }
    show_layout(cr, layout);
}
