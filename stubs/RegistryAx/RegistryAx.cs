// Stand-in for the registry ActiveX control, which is outside code: the class that
// CreateObject("RegistryLib.RegistryAx") makes when there is no COM. It does the work on
// Microsoft.Win32.Registry (Mono keeps a working registry in the user's home). Only the members
// that the examples call do anything; the others throw NotSupportedException.
using System;
using System.Runtime.InteropServices;
using Microsoft.Win32;

namespace RegistryLib
{
    [ProgId("RegistryLib.RegistryAx")]
    public class RegistryAx : IRegistryAx
    {
        private RegistryKey key;
        private bool opened;
        private bool created;

        public bool IsOpened => opened;
        public bool IsCreated => created;
        public int SubKeyCounter => ((string[]) SubKeys).Length;
        public int ValueCounter => ((string[]) ValueNames).Length;
        public object SubKeys => key?.GetSubKeyNames() ?? new string[0];
        public object ValueNames => key?.GetValueNames() ?? new string[0];

        /// <summary>
        /// Opens the key a full path names ("HKEY_CURRENT_USER\Software\..."), or creates it.
        /// A path with an unknown root changes nothing.
        /// </summary>
        public bool CreateKey(string regKey, int options, int samDesired)
        {
            RegistryKey root = Root(regKey, out string path);
            if (root == null || path == "")
            {
                return false;
            }
            CloseKey(false);
            key = root.OpenSubKey(path, true);
            opened = key != null;
            if (key == null)
            {
                key = root.CreateSubKey(path);
                created = true;
            }
            return true;
        }

        public void CloseKey(bool flush)
        {
            if (flush)
            {
                key?.Flush();
            }
            key?.Close();
            key = null;
            opened = created = false;
        }

        /// <summary>
        /// Deletes a key and its sub keys, named by a full path as in CreateKey.
        /// </summary>
        public bool DeleteKey(string name)
        {
            RegistryKey root = Root(name, out string path);
            using (RegistryKey found = root == null || path == "" ? null : root.OpenSubKey(path))
            {
                if (found == null)
                {
                    return false;
                }
            }
            root.DeleteSubKeyTree(path);
            return true;
        }

        public bool ValueExists(string name) => key?.GetValue(name) != null;

        public bool DeleteValue(string name)
        {
            if (!ValueExists(name))
            {
                return false;
            }
            key.DeleteValue(name);
            return true;
        }

        /// <summary>
        /// The stored value as it is: int for a DWORD, string (unexpanded), string[] or byte[].
        /// </summary>
        public object GetValue(string name) => key?.GetValue(name, null, RegistryValueOptions.DoNotExpandEnvironmentNames);

        /// <summary>
        /// The unexpanded text of an expandable string, and null for any other kind of value.
        /// </summary>
        public string GetExpandString(string name) =>
            ValueExists(name) && key.GetValueKind(name) == RegistryValueKind.ExpandString ? (string) GetValue(name) : null;

        public bool SetExpandString(string name, string value) => Set(name, value, RegistryValueKind.ExpandString);
        public string GetString(string name) => GetValue(name) as string;
        public bool SetString(string name, string value) => Set(name, value, RegistryValueKind.String);
        public bool SetBool(string name, bool value) => SetInt(name, value ? 1 : 0);
        public bool GetBool(string name) => GetInt(name) != 0;
        public bool SetInt(string name, int value) => Set(name, value, RegistryValueKind.DWord);
        public int GetInt(string name) => GetValue(name) is int value ? value : 0;
        public bool SetMultiString(string name, object multiString) => Set(name, multiString, RegistryValueKind.MultiString);
        public object GetMultiString(string name) => GetValue(name) as string[];
        public bool SetBinaryData(string name, object buffer) => Set(name, buffer, RegistryValueKind.Binary);
        public object GetBinaryData(string name) => GetValue(name) as byte[];

        private bool Set(string name, object value, RegistryValueKind kind)
        {
            if (key == null)
            {
                return false;
            }
            key.SetValue(name, value, kind);
            return true;
        }

        private static RegistryKey Root(string fullPath, out string path)
        {
            int slash = fullPath.IndexOf('\\');
            path = slash < 0 ? "" : fullPath.Substring(slash + 1);
            switch ((slash < 0 ? fullPath : fullPath.Substring(0, slash)).ToUpperInvariant())
            {
                case "HKEY_CLASSES_ROOT": return Registry.ClassesRoot;
                case "HKEY_CURRENT_USER": return Registry.CurrentUser;
                case "HKEY_LOCAL_MACHINE": return Registry.LocalMachine;
                case "HKEY_USERS": return Registry.Users;
                case "HKEY_CURRENT_CONFIG": return Registry.CurrentConfig;
                default: return null;
            }
        }

        public int HandleControl => throw new NotSupportedException();
        public string RootKey => throw new NotSupportedException();
        public string SubKey => throw new NotSupportedException();
        public string Key => throw new NotSupportedException();
        public object SubKeysVariant => throw new NotSupportedException();
        public object ValueNamesVariant => throw new NotSupportedException();
        public bool SetBinaryDataVariant(string name, object value) => throw new NotSupportedException();
        public object GetBinaryDataVariant(string name) => throw new NotSupportedException();
        public bool SetMultiStringVariant(string name, object value) => throw new NotSupportedException();
        public object GetMultiStringVariant(string name) => throw new NotSupportedException();
        public bool SetValue(string name, object value) => throw new NotSupportedException();
        public void Attach(int regKey) => throw new NotSupportedException();
        public int Detach() => throw new NotSupportedException();
        public bool KeyExists(string regKey) => throw new NotSupportedException();
        public void Flush() => throw new NotSupportedException();
        public bool OpenKey(string regKey, int options, int samDesired) => throw new NotSupportedException();
    }
}
