/*
 * Stand-in for Windows' shell32.dll, which is not on this machine. Only native code can answer the
 * program's Declare, so this library gives it the one function it declares, ExtractIconEx, for the
 * large icon alone. The icon comes back as a libgdiplus bitmap pointer, which is what Mono's
 * Icon.FromHandle takes. An .ico file gives its one icon at index 0; a PE file (.exe, .dll, .ocx)
 * gives its n-th icon group at index n, in resource order, and the group whose resource id is -n at
 * a negative index n. Of an icon's images, the one nearest 32x32 comes back.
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

/* A PE file's section table and resource section, found by pe_open. */
struct pe {
    const unsigned char *data;
    long length;
    const unsigned char *sections;
    int section_count;
    long resources;
};

/* The bytes at offset, or NULL where fewer than size of them are in the file. */
static const unsigned char *pe_at(const struct pe *pe, long offset, long size)
{
    if (offset < 0 || size < 0 || offset > pe->length || size > pe->length - offset)
        return NULL;
    return pe->data + offset;
}

static long pe_offset(const struct pe *pe, unsigned int rva)
{
    int i;
    for (i = 0; i < pe->section_count; i++) {
        const unsigned char *section = pe->sections + 40 * i;
        unsigned int start = read32(section + 12), size = read32(section + 8);
        if (size < read32(section + 16))
            size = read32(section + 16);
        if (rva >= start && rva - start < size)
            return read32(section + 20) + (long) (rva - start);
    }
    return -1;
}

static int pe_open(struct pe *pe, const unsigned char *data, long length)
{
    const unsigned char *header, *optional, *directory;
    long pe_header;
    unsigned int magic;
    pe->data = data;
    pe->length = length;
    if (pe_at(pe, 0, 64) == NULL || data[0] != 'M' || data[1] != 'Z')
        return 0;
    pe_header = read32(data + 0x3C);
    header = pe_at(pe, pe_header, 24);
    if (header == NULL || memcmp(header, "PE\0\0", 4) != 0)
        return 0;
    optional = header + 24;
    magic = pe_at(pe, pe_header + 24, 2) ? read16(optional) : 0;
    /* The resource table is the third data directory. */
    directory = pe_at(pe, pe_header + 24 + (magic == 0x20B ? 112 : 96) + 16, 8);
    pe->section_count = read16(header + 6);
    pe->sections = pe_at(pe, pe_header + 24 + read16(header + 20), 40L * pe->section_count);
    if ((magic != 0x10B && magic != 0x20B) || directory == NULL || pe->sections == NULL || read32(directory) == 0)
        return 0;
    pe->resources = pe_offset(pe, read32(directory));
    return pe->resources >= 0;
}

/*
 * An entry of the resource directory at offset (from the resource section's start): the one whose
 * id is id, or with id < 0 the n-th in the directory's order. Gives the entry's target, -1 if none.
 */
static long pe_entry(const struct pe *pe, long offset, int n, long id)
{
    const unsigned char *directory = pe_at(pe, pe->resources + offset, 16), *entries;
    int count, i;
    if (directory == NULL)
        return -1;
    count = read16(directory + 12) + read16(directory + 14);
    entries = pe_at(pe, pe->resources + offset + 16, 8L * count);
    if (entries == NULL)
        return -1;
    if (id < 0)
        return n < count ? (long) read32(entries + 8 * n + 4) : -1;
    for (i = 0; i < count; i++) {
        if (!(entries[8 * i + 3] & 0x80) && read32(entries + 8 * i) == id)
            return read32(entries + 8 * i + 4);
    }
    return -1;
}

/* A subdirectory's offset from an entry's target, whose top bit marks a subdirectory. */
static long pe_subdirectory(long target)
{
    return target >= 0 && (target & 0x80000000L) ? target & 0x7FFFFFFFL : -1;
}

/* The data of a resource of a type, picked by pe_entry's n or id, in its first language. */
static const unsigned char *pe_resource(const struct pe *pe, unsigned int type, int n, long id, unsigned int *size)
{
    long names = pe_subdirectory(pe_entry(pe, 0, 0, type)), languages, target;
    const unsigned char *data_entry;
    if (names < 0 || (languages = pe_subdirectory(pe_entry(pe, names, n, id))) < 0)
        return NULL;
    target = pe_entry(pe, languages, 0, -1);
    if (target < 0 || (target & 0x80000000L) || (data_entry = pe_at(pe, pe->resources + target, 16)) == NULL)
        return NULL;
    *size = read32(data_entry + 4);
    return pe_at(pe, pe_offset(pe, read32(data_entry)), *size);
}

static GpImage *pe_file_icon(const unsigned char *file, long length, int index)
{
    enum { RT_ICON = 3, RT_GROUP_ICON = 14 };
    struct pe pe;
    const unsigned char *group, *entry, *image;
    unsigned int size, count;
    if (!pe_open(&pe, file, length))
        return NULL;
    group = pe_resource(&pe, RT_GROUP_ICON, index, index < 0 ? -(long) index : -1, &size);
    if (group == NULL || size < 6 || (count = read16(group + 4)) == 0 || size < 6 + 14 * count)
        return NULL;
    entry = group + 6 + 14 * nearest_32(group + 6, count, 14);
    image = pe_resource(&pe, RT_ICON, 0, read16(entry + 12), &size);
    return image == NULL ? NULL : icon_image(entry, image, size);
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
        image = data[0] == 'M' ? pe_file_icon(data, length, index) : ico_file_icon(data, length, index);
        free(data);
    }
    if (image == NULL)
        return 0;
    if (large != NULL)
        *large = image;
    return 1;
}
