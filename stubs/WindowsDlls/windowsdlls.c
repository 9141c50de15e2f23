/*
 * Native stand-in for the Windows DLLs that 001_NovelReader's start paths call: ICSharpSetup.dll (IntallCuntFun),
 * user32 (RegisterHotKey, UnregisterHotKey, DestroyIcon), kernel32 (GlobalAddAtom) and shell32 (SHGetFileInfo).
 * There is no Windows here: every function does nothing and returns 0 (no atom, no hot key, no icon), so the
 * code that calls them runs on. The exe's config maps those DLL names to this library with <dllmap>.
 */
#include <stdint.h>

int64_t IntallCuntFun(void) { return 0; }

int32_t RegisterHotKey(void *hwnd, int32_t id, uint32_t modifiers, uint32_t vk) { return 0; }
int32_t UnregisterHotKey(void *hwnd, int32_t id) { return 0; }
int32_t DestroyIcon(void *icon) { return 0; }

uint16_t GlobalAddAtom(const void *name) { return 0; }
uint16_t GlobalAddAtomA(const void *name) { return 0; }
uint16_t GlobalAddAtomW(const void *name) { return 0; }

uintptr_t SHGetFileInfo(const void *path, uint32_t attributes, void *info, uint32_t size, uint32_t flags) { return 0; }
uintptr_t SHGetFileInfoA(const void *path, uint32_t attributes, void *info, uint32_t size, uint32_t flags) { return 0; }
uintptr_t SHGetFileInfoW(const void *path, uint32_t attributes, void *info, uint32_t size, uint32_t flags) { return 0; }
