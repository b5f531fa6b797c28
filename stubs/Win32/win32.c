/* Stand-ins for the Windows libraries the program reaches through Declare: winmm.dll
 * (sndPlaySoundA: no sound device here, it answers as played when the file exists),
 * user32.dll (SystemParametersInfo: no screen saver runs; SendMessageW: no window answers)
 * and shell32.dll (ShellExecuteA: opens the document with the desktop's opener, xdg-open). */
#include <stdint.h>
#include <string.h>
#include <spawn.h>
#include <unistd.h>
#include <sys/stat.h>

extern char **environ;

int64_t sndPlaySoundA(const char *name, int64_t flags) {
    struct stat st;
    return name && stat(name, &st) == 0;
}

#define SPI_GETSCREENSAVERRUNNING 0x72

int32_t SystemParametersInfo(int32_t action, int32_t param, int32_t *value, int32_t flags) {
    if (action == SPI_GETSCREENSAVERRUNNING && value) *value = 0;
    return 1;
}

void *SendMessageW(void *hwnd, int32_t msg, void *wparam, void *lparam) { return 0; }

/* Above 32 is success; 2 is "file not found", 31 "no application is associated". */
int32_t ShellExecuteA(int32_t hwnd, const char *operation, const char *file, const char *parameters,
                      const char *directory, int64_t show) {
    struct stat st;
    pid_t pid;
    char path[4096];
    if (!file || strlen(file) >= sizeof path) return 2;
    /* The program writes Windows paths (StartupPath & "\ManometryHelp.pdf"). */
    for (size_t i = 0; (path[i] = file[i] == '\\' ? '/' : file[i]); i++) ;
    if (stat(path, &st) != 0) return 2;
    char *argv[] = {"xdg-open", path, 0};
    if (posix_spawnp(&pid, "xdg-open", 0, 0, argv, environ) != 0) return 31;
    return 42;
}
