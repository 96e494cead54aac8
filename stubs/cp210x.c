/*
 * Stand-in for the CP210x converter and the Windows DLLs the program talks to it through:
 * CP210xManufacturing.dll, CP210xRuntime.dll and kernel32's CreateFile. Only the functions the
 * program calls are here, with the parameters of their Declares in src/CP210x_APIs.vb.
 *
 * A simulated device is a small text file holding its product string, serial number and latch
 * byte (see devices/). Plugging it in is a link /dev/ttyUSB<N> to that file; unplugging removes
 * the link. CreateFile opens a port for exclusive access, so a port that another process holds
 * (for example with `flock /dev/ttyUSB0 sleep 600`) does not open.
 *
 * One library serves all three DLL names, so the handles are shared: stubs/env.sh builds it and
 * sets the environment that lets Mono find it.
 */
#include <dirent.h>
#include <fcntl.h>
#include <stdint.h>
#include <stdio.h>
#include <string.h>
#include <sys/file.h>
#include <sys/stat.h>
#include <unistd.h>

#define CP210x_SUCCESS 0x00
#define CP210x_INVALID_HANDLE 0x01
#define CP210x_DEVICE_IO_FAILED 0x03
#define MAX_HANDLES 64

struct device {
    char product[128];
    char serial[64];
    unsigned latch;
};

static int open_handles[MAX_HANDLES];
static int handle_count;

/* Opens a simulated device: a regular file, so that real terminals are never opened. */
static int open_device(const char *path, int flags)
{
    struct stat st;
    if (stat(path, &st) != 0 || !S_ISREG(st.st_mode))
        return -1;
    return open(path, flags | O_CLOEXEC);
}

/* Reads "product=", "serial=" and "latch=" lines; 0 when all three are there. */
static int read_device(int fd, struct device *dev)
{
    char text[512], *line, *save;
    ssize_t n = pread(fd, text, sizeof text - 1, 0);
    int found = 0;
    if (n <= 0)
        return -1;
    text[n] = '\0';
    for (line = strtok_r(text, "\n", &save); line; line = strtok_r(NULL, "\n", &save)) {
        if (sscanf(line, "product=%127[^\n]", dev->product) == 1)
            found |= 1;
        else if (sscanf(line, "serial=%63[^\n]", dev->serial) == 1)
            found |= 2;
        else if (sscanf(line, "latch=%u", &dev->latch) == 1)
            found |= 4;
    }
    return found == 7 ? 0 : -1;
}

static int write_device(int fd, const struct device *dev)
{
    char text[512];
    int n = snprintf(text, sizeof text, "product=%s\nserial=%s\nlatch=%u\n", dev->product, dev->serial, dev->latch);
    if (ftruncate(fd, 0) != 0 || pwrite(fd, text, n, 0) != n)
        return -1;
    return 0;
}

static int find_handle(int handle)
{
    int i;
    for (i = 0; i < handle_count; i++)
        if (open_handles[i] == handle)
            return i;
    return -1;
}

/* The device behind an open handle; a CP210x return code. */
static int16_t device_of(int handle, struct device *dev)
{
    if (find_handle(handle) < 0)
        return CP210x_INVALID_HANDLE;
    return read_device(handle, dev) == 0 ? CP210x_SUCCESS : CP210x_DEVICE_IO_FAILED;
}

/* Copies text into the caller's space-filled buffer without a terminating NUL, never past the
   buffer's own length, and reports how many characters it wrote. */
static int16_t copy_string(const char *text, char *buffer, int *length)
{
    size_t room = strlen(buffer), n = strlen(text);
    if (n > room)
        n = room;
    memcpy(buffer, text, n);
    *length = (int)n;
    return CP210x_SUCCESS;
}

intptr_t CreateFile(const char *name, int access, int share_mode, void *security, int disposition,
                    int flags, void *template_file)
{
    struct device dev;
    int fd;
    (void)access; (void)security; (void)disposition; (void)flags; (void)template_file;
    if (strncmp(name, "\\\\.\\", 4) == 0)
        name += 4;
    if (handle_count == MAX_HANDLES || (fd = open_device(name, O_RDWR)) < 0)
        return -1;
    if (read_device(fd, &dev) != 0 || (share_mode == 0 && flock(fd, LOCK_EX | LOCK_NB) != 0)) {
        close(fd);
        return -1;
    }
    open_handles[handle_count++] = fd;
    return fd;
}

int16_t CP210x_Close(int handle)
{
    int i = find_handle(handle);
    if (i < 0)
        return CP210x_INVALID_HANDLE;
    open_handles[i] = open_handles[--handle_count];
    close(handle);
    return CP210x_SUCCESS;
}

/* Counts the plugged-in simulated devices. */
int16_t CP210x_GetNumDevices(int *number)
{
    char path[300];
    struct device dev;
    struct dirent *entry;
    DIR *dir = opendir("/dev");
    int fd;
    *number = 0;
    if (!dir)
        return CP210x_DEVICE_IO_FAILED;
    while ((entry = readdir(dir)) != NULL) {
        if (strncmp(entry->d_name, "ttyUSB", 6) != 0)
            continue;
        snprintf(path, sizeof path, "/dev/%s", entry->d_name);
        if ((fd = open_device(path, O_RDONLY)) < 0)
            continue;
        if (read_device(fd, &dev) == 0)
            (*number)++;
        close(fd);
    }
    closedir(dir);
    return CP210x_SUCCESS;
}

int16_t CP210xRT_GetDeviceProductString(int handle, char *product, int *length, int convert)
{
    struct device dev;
    int16_t status = device_of(handle, &dev);
    (void)convert;
    return status == CP210x_SUCCESS ? copy_string(dev.product, product, length) : status;
}

int16_t CP210xRT_GetDeviceSerialNumber(int handle, char *serial, int *length, int convert)
{
    struct device dev;
    int16_t status = device_of(handle, &dev);
    (void)convert;
    return status == CP210x_SUCCESS ? copy_string(dev.serial, serial, length) : status;
}

int16_t CP210xRT_ReadLatch(int handle, uint8_t *latch)
{
    struct device dev;
    int16_t status = device_of(handle, &dev);
    if (status == CP210x_SUCCESS)
        *latch = (uint8_t)dev.latch;
    return status;
}

/* Changes only the bits under the mask. */
int16_t CP210xRT_WriteLatch(int handle, uint8_t mask, uint8_t latch)
{
    struct device dev;
    int16_t status = device_of(handle, &dev);
    if (status != CP210x_SUCCESS)
        return status;
    dev.latch = (dev.latch & ~mask & 0xFF) | (latch & mask);
    return write_device(handle, &dev) == 0 ? CP210x_SUCCESS : CP210x_DEVICE_IO_FAILED;
}
