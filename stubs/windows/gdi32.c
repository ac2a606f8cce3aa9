/*
 * Stand-in for the gdi32.dll call that the program declares: DeleteObject,
 * which FormEdit uses to release the caret's bitmap. Under Mono,
 * Bitmap.GetHbitmap gives an image of libgdiplus rather than a GDI bitmap,
 * so the object is released there, as Windows releases its GDI bitmap.
 * Mono reaches it through the dllmap lines of app.config.
 */
#include <dlfcn.h>

int DeleteObject(void *hObject)
{
    static int (*dispose)(void *);
    if (!dispose) dispose = (int (*)(void *))dlsym(dlopen("libgdiplus.so.0", RTLD_LAZY), "GdipDisposeImage");
    return dispose && dispose(hObject) == 0;
}
