/* Stand-in for the Windows DLL version.dll, which cannot be had here: Mono loads this file,
   built as libversion.so, for the Declares in src/m001_UpDateModule.vb. It reads the RT_VERSION
   resource of a PE file. Long in those Declares is 64-bit, hence long long. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

static unsigned char *file;
static long file_size;

static unsigned u16(long at) { return at + 2 <= file_size ? file[at] | file[at + 1] << 8 : 0; }
static unsigned u32(long at) { return at + 4 <= file_size ? u16(at) | u16(at + 2) << 16 : 0; }

/* File offset of a relative virtual address, through the section table; -1 where none holds it. */
static long at_rva(unsigned rva, long sections, unsigned count)
{
    for (unsigned i = 0; i < count; i++) {
        long s = sections + 40L * i;
        unsigned start = u32(s + 12), size = u32(s + 16);
        if (rva >= start && rva < start + size)
            return rva - start + u32(s + 20);
    }
    return -1;
}

/* The entry of a resource directory with this id, or its first entry for id 0; 0 where none. */
static unsigned entry(long dir, unsigned id)
{
    long e = dir + 16;
    unsigned count = u16(dir + 12) + u16(dir + 14);
    for (unsigned i = 0; i < count; i++, e += 8)
        if (id == 0 || u32(e) == id)
            return u32(e + 4);
    return 0;
}

/* Finds the version resource of the file: its offset in *at and its size as the result. */
static long version_resource(const char *name, long *at)
{
    FILE *f = fopen(name, "rb");
    free(file);
    file = NULL;
    file_size = 0;
    if (!f)
        return 0;
    fseek(f, 0, SEEK_END);
    file_size = ftell(f);
    rewind(f);
    file = malloc(file_size > 0 ? file_size : 1);
    if (!file || fread(file, 1, file_size, f) != (size_t)file_size)
        file_size = 0;
    fclose(f);
    if (u16(0) != 0x5A4D)
        return 0;
    long pe = u32(0x3C), optional = pe + 24;
    if (u32(pe) != 0x4550)
        return 0;
    unsigned count = u16(pe + 6);
    long sections = optional + u16(pe + 20);
    long directories = optional + (u16(optional) == 0x20B ? 112 : 96);
    long root = at_rva(u32(directories + 2 * 8), sections, count);
    if (root < 0)
        return 0;
    unsigned names = entry(root, 16);              /* RT_VERSION */
    if (!(names & 0x80000000))
        return 0;
    unsigned languages = entry(root + (names & 0x7FFFFFFF), 0);
    if (!(languages & 0x80000000))
        return 0;
    unsigned data = entry(root + (languages & 0x7FFFFFFF), 0);
    if (data == 0 || data & 0x80000000)
        return 0;
    *at = at_rva(u32(root + data), sections, count);
    long size = u32(root + data + 4);
    return *at < 0 || *at + size > file_size ? 0 : size;
}

long long GetFileVersionInfoSizeA(const char *lptstrFilename, long long lpdwHandle)
{
    long at;
    return version_resource(lptstrFilename, &at);
}

long long GetFileVersionInfoA(const char *lptstrFilename, long long dwHandle, long long dwLen, unsigned char *lpData)
{
    long at, size = version_resource(lptstrFilename, &at);
    if (size == 0)
        return 0;
    memcpy(lpData, file + at, size < dwLen ? size : dwLen);
    return 1;
}
