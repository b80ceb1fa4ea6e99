/*
 * Declares what a registry key control exposes: properties reporting the current key's state and
 * counts, setter and getter pairs per value kind, and calls that open, create, attach, detach and
 * close a key. Setters and key calls return bool, while getters return the value itself.
 */
namespace RegistryLib
{
    /// <summary>
    /// The registry control's interface, with the members AxRegistryAx forwards.
    /// </summary>
    public interface IRegistryAx
    {
        bool IsOpened { get; }
        bool IsCreated { get; }
        int SubKeyCounter { get; }
        int ValueCounter { get; }
        int HandleControl { get; }
        /// <summary>
        /// Both list properties and their Variant twins are typed object, so callers must cast what
        /// they read.
        /// </summary>
        object SubKeys { get; }
        object ValueNames { get; }
        string RootKey { get; }
        string SubKey { get; }
        string Key { get; }
        object SubKeysVariant { get; }
        object ValueNamesVariant { get; }
        bool SetBinaryDataVariant(string name, object value);
        object GetBinaryDataVariant(string name);
        bool SetMultiStringVariant(string name, object value);
        object GetMultiStringVariant(string name);
        bool SetMultiString(string name, object multiString);
        object GetMultiString(string name);
        bool SetValue(string name, object value);
        object GetValue(string name);
        /// <summary>
        /// Detach returns an int, the same type Attach accepts.
        /// </summary>
        void Attach(int regKey);
        int Detach();
        bool DeleteKey(string name);
        bool DeleteValue(string name);
        bool KeyExists(string regKey);
        bool ValueExists(string name);
        void Flush();
        void CloseKey(bool flush);
        bool SetBinaryData(string name, object buffer);
        object GetBinaryData(string name);
        bool SetExpandString(string name, string value);
        string GetExpandString(string name);
        bool SetString(string name, string value);
        string GetString(string name);
        bool SetBool(string name, bool value);
        bool GetBool(string name);
        bool SetInt(string name, int value);
        int GetInt(string name);
        /// <summary>
        /// OpenKey and CreateKey share one signature, with options and samDesired passed as plain
        /// ints on each call.
        /// </summary>
        bool OpenKey(string regKey, int options, int samDesired);
        bool CreateKey(string regKey, int options, int samDesired);
    }
}
