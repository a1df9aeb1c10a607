/* Stand-in for the Windows CE system libraries coredll.dll and aygshell.dll, built into
   libcoredll.so and libaygshell.so. CreateMutexW does the real single-instance check with a
   lock file named after the mutex: GetLastError gives 183 (ERROR_ALREADY_EXISTS) while another
   process holds it. Window, taskbar, keyboard, beep and power calls do nothing here. */
#include <fcntl.h>
#include <stdio.h>
#include <stdint.h>
#include <unistd.h>

static int last_error;

int CreateMutexW(void *attributes, int initial_owner, const uint16_t *name)
{
    char path[300];
    int n = snprintf(path, 200, "/tmp/mutex.");
    for (; name && *name && n < 290; name++)
        path[n++] = (*name < 128 && *name != '/') ? (char)*name : '_';
    path[n] = 0;
    int fd = open(path, O_RDWR | O_CREAT, 0666);
    if (fd < 0) { last_error = 5; return 0; }
    struct flock lock = { .l_type = F_WRLCK, .l_whence = SEEK_SET };
    last_error = fcntl(fd, F_SETLK, &lock) == 0 ? 0 : 183;
    return fd + 1;
}

int GetLastError(void) { return last_error; }
void *GetCapture(void) { return 0; }
void *SetCapture(void *hwnd) { return 0; }
int SHFullScreen(void *hwnd, int state) { return 1; }
void *FindWindowW(const uint16_t *cls, const uint16_t *title) { return 0; }
void *MoveWindow(void *hwnd, int x, int y, int w, int h, int repaint) { return 0; }
int SipShowIM(int status) { return 1; }
int GetSystemMetrics(int index) { return 0; }
int SetForegroundWindow(int hwnd) { return 1; }
int SetSystemPowerState(const uint16_t *state, int flags, int options) { return 1; }
void MessageBeep(int code) { }
