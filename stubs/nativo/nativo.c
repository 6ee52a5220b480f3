/*
 * Stand-in for two Windows DLL functions the Launcher calls, which don't exist under Mono on Linux:
 *   SetWindowTheme (uxtheme.dll)      - the visual theme of a list; there is none here: returns 0 (S_OK).
 *   GetShortPathNameW (kernel32.dll)  - gives back the long path, as Windows does on a volume
 *                                       that keeps no 8.3 short names.
 * Launcher.exe.config maps both to this library for Mono (.NET on Windows ignores those lines).
 * Strings are UTF-16, as Mono marshals CharSet.Unicode.
 */
#include <stdint.h>

int SetWindowTheme(void *hwnd, const uint16_t *sub_app_name, const uint16_t *sub_id_list)
{
    return 0;
}

uint32_t GetShortPathNameW(const uint16_t *long_path, uint16_t *short_path, uint32_t buffer_size)
{
    uint32_t tamanho = 0, i;
    if (long_path == 0)
        return 0;
    while (long_path[tamanho] != 0)
        tamanho++;
    if (short_path == 0 || buffer_size < tamanho + 1)
        return tamanho + 1;
    for (i = 0; i <= tamanho; i++)
        short_path[i] = long_path[i];
    return tamanho;
}
