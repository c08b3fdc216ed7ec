/*
 * Stand-in for Windows' shell32.dll, which is not on this machine. Only native code can answer the
 * program's Declare, so this library gives it the one function it declares, ExtractIconEx, for the
 * large icon alone. The icon comes back as a libgdiplus bitmap pointer, which is what Mono's
 * Icon.FromHandle takes. An .ico file gives its one icon at index 0, the image nearest 32x32.
 * Windows' own shell32.dll and its art are not here: a bare "shell32.dll" that is no file here
 * answers with blank 32x32 placeholders at indices 0 to 36, and nothing for a resource id.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <unistd.h>

typedef void GpImage;
typedef int (*GetHeaderDelegate)(unsigned char *, int);
typedef int (*GetBytesDelegate)(unsigned char *, int, int);
typedef int (*PutBytesDelegate)(unsigned char *, int);
typedef long (*SeekDelegate)(int, int);
typedef void (*CloseDelegate)(void);
typedef long (*SizeDelegate)(void);

extern int GdipCreateBitmapFromScan0(int width, int height, int stride, int format, unsigned char *scan0, GpImage **bitmap);
extern int GdipLoadImageFromDelegate_linux(GetHeaderDelegate, GetBytesDelegate, PutBytesDelegate, SeekDelegate,
                                           CloseDelegate, SizeDelegate, GpImage **image);

#define PIXEL_FORMAT_32BPP_ARGB 0x26200A
#define PLACEHOLDER_COUNT 37

/* libgdiplus reads an image from memory through these callbacks, which see one buffer at a time. */
static const unsigned char *stream_data;
static long stream_length, stream_position;

static int stream_header(unsigned char *buffer, int length)
{
    if (length > stream_length)
        length = (int) stream_length;
    memcpy(buffer, stream_data, length);
    return length;
}

static int stream_bytes(unsigned char *buffer, int length, int peek)
{
    if (length > stream_length - stream_position)
        length = (int) (stream_length - stream_position);
    memcpy(buffer, stream_data + stream_position, length);
    if (!peek)
        stream_position += length;
    return length;
}

static int stream_put(unsigned char *buffer, int length)
{
    return 0;
}

static long stream_seek(int offset, int whence)
{
    long position = whence == SEEK_SET ? offset : whence == SEEK_CUR ? stream_position + offset : stream_length + offset;
    if (position >= 0 && position <= stream_length)
        stream_position = position;
    return stream_position;
}

static void stream_close(void)
{
}

static long stream_size(void)
{
    return stream_length;
}

static GpImage *load_image(const unsigned char *data, long length)
{
    GpImage *image = NULL;
    stream_data = data;
    stream_length = length;
    stream_position = 0;
    if (GdipLoadImageFromDelegate_linux(stream_header, stream_bytes, stream_put, stream_seek, stream_close, stream_size, &image) != 0)
        return NULL;
    return image;
}

static unsigned int read16(const unsigned char *p)
{
    return p[0] | p[1] << 8;
}

static unsigned int read32(const unsigned char *p)
{
    return p[0] | p[1] << 8 | p[2] << 16 | (unsigned int) p[3] << 24;
}

/* Width and height are stored as one byte each, 0 meaning 256. */
static int distance_from_32(const unsigned char *entry)
{
    int width = entry[0] ? entry[0] : 256, height = entry[1] ? entry[1] : 256;
    return abs(width - 32) + abs(height - 32);
}

/*
 * Of count directory entries, each stride bytes long and starting with the ICONDIRENTRY fields
 * width, height, colours, reserved, planes and bit count, the one nearest 32x32, the deepest first.
 */
static int nearest_32(const unsigned char *entries, int count, int stride)
{
    int best = 0, i;
    for (i = 1; i < count; i++) {
        const unsigned char *entry = entries + i * stride, *chosen = entries + best * stride;
        int d = distance_from_32(entry), chosen_d = distance_from_32(chosen);
        if (d < chosen_d || (d == chosen_d && read16(entry + 6) > read16(chosen + 6)))
            best = i;
    }
    return best;
}

/* One icon image as a bitmap: a PNG image is loaded as it is, any other in a one-image .ico. */
static GpImage *icon_image(const unsigned char *entry, const unsigned char *data, unsigned int size)
{
    static const unsigned char png_signature[8] = { 0x89, 'P', 'N', 'G', '\r', '\n', 0x1A, '\n' };
    unsigned char *ico;
    GpImage *image;
    if (size >= 8 && memcmp(data, png_signature, 8) == 0)
        return load_image(data, size);
    ico = calloc(1, 22 + size);
    if (ico == NULL)
        return NULL;
    ico[2] = 1;
    ico[4] = 1;
    memcpy(ico + 6, entry, 8);
    ico[14] = size & 0xFF;
    ico[15] = size >> 8 & 0xFF;
    ico[16] = size >> 16 & 0xFF;
    ico[17] = size >> 24 & 0xFF;
    ico[18] = 22;
    memcpy(ico + 22, data, size);
    image = load_image(ico, 22 + size);
    free(ico);
    return image;
}

static GpImage *ico_file_icon(const unsigned char *file, long length, int index)
{
    int count, chosen;
    const unsigned char *entry;
    if (index != 0 || length < 6 || read16(file) != 0 || read16(file + 2) != 1)
        return NULL;
    count = read16(file + 4);
    if (count == 0 || length < 6 + 16L * count)
        return NULL;
    chosen = nearest_32(file + 6, count, 16);
    entry = file + 6 + 16 * chosen;
    if (read32(entry + 12) > (unsigned long) length || read32(entry + 8) > length - read32(entry + 12))
        return NULL;
    return icon_image(entry, file + read32(entry + 12), read32(entry + 8));
}

static unsigned char *read_file(const char *name, long *length)
{
    FILE *f = fopen(name, "rb");
    unsigned char *data = NULL;
    if (f == NULL)
        return NULL;
    if (fseek(f, 0, SEEK_END) == 0 && (*length = ftell(f)) > 0 && fseek(f, 0, SEEK_SET) == 0) {
        data = malloc(*length);
        if (data != NULL && fread(data, 1, *length, f) != (size_t) *length) {
            free(data);
            data = NULL;
        }
    }
    fclose(f);
    return data;
}

int ExtractIconEx(const char *file, int index, GpImage **large, GpImage **small, unsigned int count)
{
    GpImage *image = NULL;
    unsigned char *data;
    long length = 0;
    if (file == NULL || count == 0)
        return 0;
    if (strcasecmp(file, "shell32.dll") == 0 && access(file, F_OK) != 0) {
        if (index >= 0 && index < PLACEHOLDER_COUNT)
            GdipCreateBitmapFromScan0(32, 32, 0, PIXEL_FORMAT_32BPP_ARGB, NULL, &image);
    } else if ((data = read_file(file, &length)) != NULL) {
        image = ico_file_icon(data, length, index);
        free(data);
    }
    if (image == NULL)
        return 0;
    if (large != NULL)
        *large = image;
    return 1;
}
