/*
 * Stand-in for ole32.dll, the Windows COM runtime, which Mono on Linux does not have.
 * It exports the two functions EllaZo calls (FrmObteTra.EngineAndLaterTypes.vb, CreateEngine):
 *   CLSIDFromProgID  - "SDOEngine.<version>" gives the stand-in engine's class id; any other ProgID is
 *                      not registered (REGDB_E_CLASSNOTREG).
 *   CoCreateInstance - for that class id, creates SdoEng.SDOEngine (the SDO stand-in, stubs/SdoEng) in the
 *                      running Mono domain and returns it as an IUnknown made by
 *                      Marshal.GetIUnknownForObject. Mono turns that pointer back into the same managed
 *                      object for the caller's <MarshalAs(UnmanagedType.IUnknown)> out parameter.
 * Mapped in by <dllmap dll="i:ole32.dll" target="libole32stub.so"/> in EllaZo.exe.config (src/App.config).
 */
#include <stdint.h>
#include <string.h>
#include <mono/jit/jit.h>
#include <mono/metadata/assembly.h>
#include <mono/metadata/class.h>
#include <mono/metadata/object.h>

typedef struct { uint32_t d1; uint16_t d2, d3; uint8_t d4[8]; } GUID;

#define S_OK 0
#define E_POINTER ((int32_t)0x80004003)
#define E_FAIL ((int32_t)0x80004005)
#define REGDB_E_CLASSNOTREG ((int32_t)0x80040154)

/* The class id this stand-in gives the SDO engine. */
static const GUID CLSID_SdoEngine = { 0x5d0e0001, 0x0e11, 0x4a20, { 0x8a, 0x20, 0x53, 0x44, 0x4f, 0x45, 0x4e, 0x47 } };

int32_t CLSIDFromProgID(const uint16_t *progId, GUID *clsid)
{
    static const char prefix[] = "sdoengine.";
    size_t i;
    if (progId == NULL || clsid == NULL) return E_POINTER;
    for (i = 0; prefix[i]; i++) {               /* UTF-16, compared without regard to case */
        uint16_t c = progId[i];
        if (c >= 'A' && c <= 'Z') c += 'a' - 'A';
        if (c != (uint16_t)prefix[i]) return REGDB_E_CLASSNOTREG;
    }
    *clsid = CLSID_SdoEngine;
    return S_OK;
}

/* Finds SdoEng.SDOEngine in whichever loaded assembly defines it. */
static void find_engine(MonoAssembly *assembly, void *found)
{
    if (*(MonoClass **)found == NULL)
        *(MonoClass **)found = mono_class_from_name(mono_assembly_get_image(assembly), "SdoEng", "SDOEngine");
}

int32_t CoCreateInstance(const GUID *clsid, void *outer, uint32_t context, const GUID *iid, void **result)
{
    MonoDomain *domain = mono_domain_get();
    MonoClass *engineClass = NULL, *marshal;
    MonoMethod *getIUnknown;
    MonoObject *engine, *unknown, *error = NULL;
    void *args[1];
    (void)outer; (void)context; (void)iid;
    if (result == NULL) return E_POINTER;
    *result = NULL;
    if (clsid == NULL || memcmp(clsid, &CLSID_SdoEngine, sizeof(GUID)) != 0) return REGDB_E_CLASSNOTREG;
    if (domain == NULL) return E_FAIL;

    mono_assembly_foreach((MonoFunc)find_engine, &engineClass);
    if (engineClass == NULL) {
        MonoImageOpenStatus status;
        MonoAssembly *sdo = mono_assembly_load_with_partial_name("SdoEng", &status);
        if (sdo != NULL) find_engine(sdo, &engineClass);
    }
    if (engineClass == NULL) return REGDB_E_CLASSNOTREG;

    engine = mono_object_new(domain, engineClass);
    mono_runtime_object_init(engine);

    marshal = mono_class_from_name(mono_get_corlib(), "System.Runtime.InteropServices", "Marshal");
    getIUnknown = marshal ? mono_class_get_method_from_name(marshal, "GetIUnknownForObject", 1) : NULL;
    if (getIUnknown == NULL) return E_FAIL;
    args[0] = engine;
    unknown = mono_runtime_invoke(getIUnknown, NULL, args, &error);
    if (error != NULL || unknown == NULL) return E_FAIL;
    *result = *(void **)mono_object_unbox(unknown);
    return S_OK;
}
