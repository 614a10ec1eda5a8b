/* Stand-in for the Windows DLLs that Form1 declares, for Mono on Linux: kernel32.dll's
 * QueryPerformanceCounter and QueryPerformanceFrequency, and user32.dll's SendMessage.
 * src/App.config maps both DLLs to this library; src/Cropping.vbproj builds it with gcc. */
#include <stdint.h>
#include <time.h>
#include <mono/metadata/debug-helpers.h>
#include <mono/metadata/image.h>
#include <mono/metadata/object.h>

/* Counts in 100 ns ticks, as Windows does. */
short QueryPerformanceFrequency(int64_t *frequency)
{
    *frequency = 10000000;
    return 1;
}

short QueryPerformanceCounter(int64_t *count)
{
    struct timespec now;
    clock_gettime(CLOCK_MONOTONIC, &now);
    *count = (int64_t)now.tv_sec * 10000000 + now.tv_nsec / 100;
    return 1;
}

static MonoMethod *find(const char *name)
{
    MonoMethodDesc *desc = mono_method_desc_new(name, 1);
    MonoMethod *method = mono_method_desc_search_in_image(desc, mono_image_loaded("System.Windows.Forms"));
    mono_method_desc_free(desc);
    return method;
}

/* Hands the message to the window through Mono's own Windows Forms, on the calling thread; on
 * the window's thread the call returns only when the message has been handled. */
void *SendMessage(void *hWnd, unsigned int msg, void *wParam, void *lParam)
{
    static MonoMethod *send, *from_handle, *create, *def_wnd_proc, *result;
    int message = (int)msg;
    void *args[] = { &hWnd, &message, &wParam, &lParam };
    if (msg < 0x400) {
        send = send ? send : find("System.Windows.Forms.XplatUI:SendMessage(intptr,System.Windows.Forms.Msg,intptr,intptr)");
        return *(void **)mono_object_unbox(mono_runtime_invoke(send, NULL, args, NULL));
    }
    /* WM_USER and above: Windows Forms on Windows leaves these to the control's DefWndProc, but
     * Mono's WndProc keeps some for itself (0x401 is its mouse-enter), so they go there directly. */
    if (!def_wnd_proc) {
        from_handle = find("System.Windows.Forms.Control:FromHandle(intptr)");
        create = find("System.Windows.Forms.Message:Create(intptr,int,intptr,intptr)");
        def_wnd_proc = find("System.Windows.Forms.Control:DefWndProc(System.Windows.Forms.Message&)");
        result = find("System.Windows.Forms.Message:get_Result()");
    }
    void *handle[] = { &hWnd };
    MonoObject *control = mono_runtime_invoke(from_handle, NULL, handle, NULL);
    void *m[] = { mono_object_unbox(mono_runtime_invoke(create, NULL, args, NULL)) };
    mono_runtime_invoke(mono_object_get_virtual_method(control, def_wnd_proc), control, m, NULL);
    return *(void **)mono_object_unbox(mono_runtime_invoke(result, m[0], NULL, NULL));
}
