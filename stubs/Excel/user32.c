/* Stand-in for user32.dll's GetWindowThreadProcessId, which Windows provides and this machine
   lacks; built into libuser32.so by Microsoft.Office.Interop.Excel.csproj. The Excel stand-in's
   Application.Hwnd is the id of the child process that stands for Excel's process, so the "window"
   names its process directly. A window whose process is gone (or this program's own) gives 0 and
   leaves the process id untouched. */
#include <errno.h>
#include <signal.h>
#include <stdint.h>
#include <sys/types.h>
#include <unistd.h>

int GetWindowThreadProcessId(intptr_t hwnd, int *lpdwProcessId)
{
    pid_t pid = (pid_t)hwnd;
    if (pid <= 0 || pid == getpid() || (kill(pid, 0) != 0 && errno == ESRCH))
        return 0;
    if (lpdwProcessId)
        *lpdwProcessId = pid;
    /* The thread id of the process's only thread, which on Linux is the process id. */
    return pid;
}
