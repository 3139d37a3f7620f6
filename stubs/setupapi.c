/* Stand-in for Windows' setupapi.dll, built off Windows as libsetupapi.so for DeviceHelper's
   DllImport, with only the functions DeviceHelper calls. A setup class's present devices are the
   Win32_PNPEntity objects of that ClassGuid in machine.txt; each enable or disable is recorded as
   a line "enable|disable <ClassGuid> <DeviceID>" in setupapi.log. Both files are in the folder that
   WIFISPOT_MACHINE names, else in this library's own folder. Disabling a device also stops the
   hosted network (removes the netsh stand-in's hostednetwork.started), as a real adapter reset does. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <libgen.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

#define DIF_PROPERTYCHANGE 0x12
#define DICS_DISABLE 2
#define ERROR_INVALID_PARAMETER 87
#define ERROR_INSUFFICIENT_BUFFER 122
#define ERROR_NO_MORE_ITEMS 259
#define MAX_DEVICES 64

typedef struct { uint32_t Data1; uint16_t Data2, Data3; uint8_t Data4[8]; } GUID;
typedef struct { uint32_t cbSize; GUID ClassGuid; uint32_t DevInst; void *Reserved; } SP_DEVINFO_DATA;
typedef struct { uint32_t cbSize, InstallFunction, StateChange, Scope, HwProfile; } SP_PROPCHANGE_PARAMS;

typedef struct {
    GUID guid;
    char guid_text[39];
    int count;
    char ids[MAX_DEVICES][256];
    uint32_t state_change[MAX_DEVICES];
} DeviceList;

static void folder_file(char *path, size_t size, const char *name) {
    const char *folder = getenv("WIFISPOT_MACHINE");
    char self[4096] = ".";
    Dl_info info;
    if (!folder && dladdr((void *)folder_file, &info) && info.dli_fname) {
        snprintf(self, sizeof self, "%s", info.dli_fname);
        folder = dirname(self);
    }
    snprintf(path, size, "%s/%s", folder ? folder : ".", name);
}

static char *trim(char *text) {
    char *end = text + strlen(text);
    while (*text == ' ' || *text == '\t') text++;
    while (end > text && strchr(" \t\r\n", end[-1])) *--end = 0;
    return text;
}

void *SetupDiGetClassDevsW(const GUID *class_guid, const void *enumerator, void *hwnd_parent, uint32_t flags) {
    char path[4200], line[1024], section[256] = "", guid[256] = "", id[256] = "";
    FILE *machine;
    DeviceList *list;
    folder_file(path, sizeof path, "machine.txt");
    if (!(machine = fopen(path, "r"))) return (void *)-1;
    list = calloc(1, sizeof *list);
    list->guid = *class_guid;
    snprintf(list->guid_text, sizeof list->guid_text, "{%08x-%04x-%04x-%02x%02x-%02x%02x%02x%02x%02x%02x}",
             class_guid->Data1, class_guid->Data2, class_guid->Data3, class_guid->Data4[0], class_guid->Data4[1],
             class_guid->Data4[2], class_guid->Data4[3], class_guid->Data4[4], class_guid->Data4[5],
             class_guid->Data4[6], class_guid->Data4[7]);
    for (int more = 1; more;) {
        char *text = (more = fgets(line, sizeof line, machine) != NULL) ? trim(line) : "[";
        if (*text == '[') {
            if (!strcasecmp(section, "Win32_PNPEntity") && !strcasecmp(guid, list->guid_text) && *id && list->count < MAX_DEVICES)
                snprintf(list->ids[list->count++], sizeof list->ids[0], "%s", id);
            snprintf(section, sizeof section, "%.*s", (int)strcspn(text + 1, "]"), text + 1);
            *guid = *id = 0;
        } else if (!strncasecmp(text, "ClassGuid=", 10)) {
            snprintf(guid, sizeof guid, "%s", text + 10);
        } else if (!strncasecmp(text, "DeviceID=", 9)) {
            snprintf(id, sizeof id, "%s", text + 9);
        }
    }
    fclose(machine);
    return list;
}

int SetupDiEnumDeviceInfo(DeviceList *list, uint32_t index, SP_DEVINFO_DATA *data) {
    if (index >= (uint32_t)list->count) {
        errno = ERROR_NO_MORE_ITEMS;
        return 0;
    }
    data->ClassGuid = list->guid;
    data->DevInst = index;
    return 1;
}

int SetupDiGetDeviceInstanceIdW(DeviceList *list, SP_DEVINFO_DATA *data, uint16_t *id, uint32_t size, uint32_t *required) {
    const char *text = list->ids[data->DevInst];
    uint32_t length = strlen(text) + 1;
    if (required) *required = length;
    if (size < length) {
        errno = ERROR_INSUFFICIENT_BUFFER;
        return 0;
    }
    for (uint32_t i = 0; i < length; i++) id[i] = (unsigned char)text[i];
    return 1;
}

int SetupDiSetClassInstallParamsW(DeviceList *list, SP_DEVINFO_DATA *data, SP_PROPCHANGE_PARAMS *params, uint32_t size) {
    if (!params || size < sizeof *params || params->InstallFunction != DIF_PROPERTYCHANGE) {
        errno = ERROR_INVALID_PARAMETER;
        return 0;
    }
    list->state_change[data->DevInst] = params->StateChange;
    return 1;
}

int SetupDiCallClassInstaller(uint32_t install_function, DeviceList *list, SP_DEVINFO_DATA *data) {
    char path[4200];
    uint32_t state_change = list->state_change[data->DevInst];
    FILE *log;
    if (install_function != DIF_PROPERTYCHANGE || !state_change) {
        errno = ERROR_INVALID_PARAMETER;
        return 0;
    }
    folder_file(path, sizeof path, "setupapi.log");
    if (!(log = fopen(path, "a"))) return 0;
    fprintf(log, "%s %s %s\n", state_change == DICS_DISABLE ? "disable" : "enable", list->guid_text, list->ids[data->DevInst]);
    fclose(log);
    if (state_change == DICS_DISABLE) {
        folder_file(path, sizeof path, "hostednetwork.started");
        remove(path);
    }
    return 1;
}

int SetupDiDestroyDeviceInfoList(DeviceList *list) {
    free(list);
    return 1;
}
