namespace msclr.interop
{
    internal partial class marshal_context
    {
        // marshal_as<const char*>: a narrow copy that lives as long as the context.
        public unsafe sbyte* marshal_as_char(string _from_object)
        {
            sbyte* _to_object;
            _clean_up_list.AddLast(new NativeBufferHandle(&_to_object, _from_object));
            return _to_object;
        }

        // marshal_as<const wchar_t*>: a wide copy that lives as long as the context.
        public unsafe char* marshal_as_wchar_t(string _from_object)
        {
            char* _to_object;
            _clean_up_list.AddLast(new UnicodeStringMarshaler(&_to_object, _from_object));
            return _to_object;
        }
    }
}
