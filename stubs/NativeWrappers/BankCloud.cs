// Stand-in for the accounting program's native bank-cloud classes (32-bit layouts): CSGString
// (8 bytes: pointer to null-terminated UTF-16 text, length), the entity info record read by the
// managed conversions, its display column record, and the bank-cloud client the CRUD manager
// drives (virtual methods: Create, Read, Update, Delete).
using System;
using System.Runtime.InteropServices;
using NativeRuntime;

namespace BankCloud
{
    [StructLayout(LayoutKind.Sequential, Size = 8)]
    public unsafe struct CSGString
    {
        public static void Assign(CSGString* s, string value)
        {
            char* text = (char*)NativeHeap.Alloc((value.Length + 1) * 2);
            for (int i = 0; i < value.Length; i++) text[i] = value[i];
            *(uint*)s = NativeHeap.Address(text);
            *(int*)((byte*)s + 4) = value.Length;
        }

        public static char* GetCStringConvert(CSGString* s)
        {
            return (char*)*(uint*)s;
        }
    }

    // 128 bytes: EntityID 0, TypeName 24, DisplayName 48, DisplayMember 72 (std::string),
    // DisplayColumns 96 (vector of ColumnInfo), IsExclusive 108, IsMandatory 109, IsDropDown 110,
    // RelatedEntities 112 (vector of EntityInfo), AllowPaging 124, UseAdvancedSelection 125.
    [StructLayout(LayoutKind.Sequential, Size = 128)]
    public unsafe struct EntityInfo
    {
        public static void Assign(EntityInfo* e, string id, string typeName, string displayName, string displayMember,
            bool isExclusive, bool isMandatory, bool isDropDown, bool allowPaging, bool useAdvancedSelection)
        {
            byte* p = (byte*)e;
            std.NativeString.Assign((std.NativeString*)p, id);
            std.NativeString.Assign((std.NativeString*)(p + 24), typeName);
            std.NativeString.Assign((std.NativeString*)(p + 48), displayName);
            std.NativeString.Assign((std.NativeString*)(p + 72), displayMember);
            p[108] = (byte)(isExclusive ? 1 : 0);
            p[109] = (byte)(isMandatory ? 1 : 0);
            p[110] = (byte)(isDropDown ? 1 : 0);
            p[124] = (byte)(allowPaging ? 1 : 0);
            p[125] = (byte)(useAdvancedSelection ? 1 : 0);
        }

        public static std.ColumnVector* DisplayColumns(EntityInfo* e) { return (std.ColumnVector*)((byte*)e + 96); }

        public static std.EntityInfoVector* RelatedEntities(EntityInfo* e) { return (std.EntityInfoVector*)((byte*)e + 112); }
    }

    // 56 bytes: Name 0, Caption 24 (std::string), Width 48, IsKey 52.
    [StructLayout(LayoutKind.Sequential, Size = 56)]
    public unsafe struct ColumnInfo
    {
        public static void Assign(ColumnInfo* c, string name, string caption, int width, bool isKey)
        {
            byte* p = (byte*)c;
            std.NativeString.Assign((std.NativeString*)p, name);
            std.NativeString.Assign((std.NativeString*)(p + 24), caption);
            *(int*)(p + 48) = width;
            p[52] = (byte)(isKey ? 1 : 0);
        }
    }
}

namespace sg50BankCloud
{
    public static unsafe class CSGAssembly
    {
        public static int CSGString_isEmpty(BankCloud.CSGString* s)
        {
            return *(int*)((byte*)s + 4) == 0 ? 1 : 0;
        }
    }
}

namespace BankCloudWrapper
{
    public unsafe struct IBankCloudClient
    {
        [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
        public delegate byte WriteMethod(IBankCloudClient* self, char* entityType, char* id, char* content);
        [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
        public delegate byte ReadMethod(IBankCloudClient* self, char* entityType, char* id, BankCloud.CSGString* content);
        [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
        public delegate byte DeleteMethod(IBankCloudClient* self, char* entityType, char* id);

        public static bool Create(IBankCloudClient* self, char* entityType, char* id, char* content)
        {
            return NativeObject.Method<WriteMethod>(self, 0)(self, entityType, id, content) != 0;
        }

        public static bool Read(IBankCloudClient* self, char* entityType, char* id, BankCloud.CSGString* content)
        {
            return NativeObject.Method<ReadMethod>(self, 1)(self, entityType, id, content) != 0;
        }

        public static bool Update(IBankCloudClient* self, char* entityType, char* id, char* content)
        {
            return NativeObject.Method<WriteMethod>(self, 2)(self, entityType, id, content) != 0;
        }

        public static bool Delete(IBankCloudClient* self, char* entityType, char* id)
        {
            return NativeObject.Method<DeleteMethod>(self, 3)(self, entityType, id) != 0;
        }

        /// <summary>
        /// A client as the host lays it out, keeping its entities in memory by type and id: Create
        /// refuses an entity that exists, Update and Read one that doesn't.
        /// </summary>
        public static IBankCloudClient* NewInMemory()
        {
            var store = new System.Collections.Generic.Dictionary<string, string>();
            Func<bool, WriteMethod> writer = mustExist => (self, type, id, content) =>
            {
                string key = new string(type) + "/" + new string(id);
                if (store.ContainsKey(key) != mustExist) return 0;
                store[key] = new string(content);
                return 1;
            };
            var read = new ReadMethod((self, type, id, content) =>
            {
                string value;
                if (!store.TryGetValue(new string(type) + "/" + new string(id), out value)) return 0;
                BankCloud.CSGString.Assign(content, value);
                return 1;
            });
            var delete = new DeleteMethod((self, type, id) => (byte)(store.Remove(new string(type) + "/" + new string(id)) ? 1 : 0));
            return (IBankCloudClient*)NativeObject.New(writer(false), read, writer(true), delete);
        }
    }
}
