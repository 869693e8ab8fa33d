/*
 * Stand-in for Windows' ole32.dll, which Linux lacks: Mono's `new` of a ComImport class calls
 * CoCreateInstance from it. The one class served is the reader's (the CLSID of
 * KMJoumonAPI.CJoumonControlClass): the device stand-in's assembly is loaded through Mono's
 * embedding API and its factory returns the IUnknown of a new JoumonDevice.JoumonReader.
 */
#include <string.h>
#include <mono/metadata/assembly.h>
#include <mono/metadata/debug-helpers.h>
#include <mono/metadata/object.h>

#define REGDB_E_CLASSNOTREG ((int)0x80040154)

typedef struct {
    unsigned int data1;
    unsigned short data2, data3;
    unsigned char data4[8];
} GUID;

static const GUID CLSID_CJoumonControlClass =
    {0xA523FA77, 0xE9AA, 0x4161, {0x98, 0xDE, 0x47, 0x56, 0xDB, 0x62, 0x02, 0xA0}};

/* Exported by the mono binary, not declared in its headers. */
void *mono_threads_enter_gc_unsafe_region(void **stackdata);
void mono_threads_exit_gc_unsafe_region(void *cookie, void **stackdata);

int CoCreateInstance(const GUID *clsid, void *outer, unsigned int context, const GUID *iid, void **result)
{
    void *stackdata;
    void *cookie;
    MonoImageOpenStatus status;
    MonoAssemblyName *name;
    MonoAssembly *assembly;
    MonoMethodDesc *desc;
    MonoMethod *factory;
    int hr = REGDB_E_CLASSNOTREG;

    *result = NULL;
    if (memcmp(clsid, &CLSID_CJoumonControlClass, sizeof(GUID)) != 0)
        return REGDB_E_CLASSNOTREG;

    cookie = mono_threads_enter_gc_unsafe_region(&stackdata);
    name = mono_assembly_name_new("JoumonDevice");
    assembly = mono_assembly_load(name, NULL, &status);
    mono_assembly_name_free(name);
    if (assembly != NULL) {
        desc = mono_method_desc_new("JoumonDevice.JoumonReader:Create()", 1);
        factory = mono_method_desc_search_in_image(desc, mono_assembly_get_image(assembly));
        mono_method_desc_free(desc);
        if (factory != NULL) {
            *result = *(void **)mono_object_unbox(mono_runtime_invoke(factory, NULL, NULL, NULL));
            hr = 0;
        }
    }
    mono_threads_exit_gc_unsafe_region(cookie, &stackdata);
    return hr;
}
