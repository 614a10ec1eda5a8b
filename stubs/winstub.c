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

/* Hands the message to the window's WndProc through Mono's own Windows Forms. On the window's
 * thread that call returns only when the message has been handled. */
void *SendMessage(void *hWnd, unsigned int msg, void *wParam, void *lParam)
{
    static MonoMethod *send;
    if (!send) {
        MonoMethodDesc *desc = mono_method_desc_new(
            "System.Windows.Forms.XplatUI:SendMessage(intptr,System.Windows.Forms.Msg,intptr,intptr)", 1);
        send = mono_method_desc_search_in_image(desc, mono_image_loaded("System.Windows.Forms"));
        mono_method_desc_free(desc);
    }
    int message = (int)msg;
    void *args[] = { &hWnd, &message, &wParam, &lParam };
    return *(void **)mono_object_unbox(mono_runtime_invoke(send, NULL, args, NULL));
}
