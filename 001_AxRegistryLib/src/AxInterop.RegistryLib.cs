/*
 * Wraps an ActiveX control, identified by the CLSID on the class, as a Windows Forms control
 * through AxHost, and exposes its IRegistryAx members as .NET properties and methods. Every
 * property and method follows one pattern: if the ocx field is still null it throws
 * InvalidActiveXStateException, giving its own name and the kind of access. Otherwise it forwards
 * its arguments unchanged and returns the control's result. The ocx field is set only by
 * AttachInterfaces, which AxHost calls after it has created the underlying control, so no member
 * can be used before that point. CreateHandle adds a path for hosts that have no ActiveX support,
 * where the control is attached without a window.
 */
namespace AxRegistryLib
{
    using RegistryLib;
    using System;
    using System.ComponentModel;
    using System.IO;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;
    using System.Runtime.CompilerServices;
    using Microsoft.VisualBasic;

    /// <summary>
    /// DesignTimeVisible lets the Forms designer offer the wrapper as a control. The Clsid
    /// attribute names the same class identifier that the constructor passes to AxHost, written
    /// here with braces and there without.
    /// </summary>
    [DesignTimeVisible(true), AxHost.Clsid("{2d350343-a323-4fd1-8f34-3e4676fc3c60}")]
    public class AxRegistryAx : AxHost
    {
        /// <summary>
        /// The control's interface, null until AttachInterfaces succeeds; only AttachInterfaces
        /// assigns it, and every member below tests it before forwarding.
        /// </summary>
        private IRegistryAx ocx;

        /// <summary>
        /// Only hands the CLSID to AxHost; the constructor neither creates the control nor sets
        /// ocx, so calling any member straight after construction throws
        /// InvalidActiveXStateException.
        /// </summary>
        public AxRegistryAx() : base("2d350343-a323-4fd1-8f34-3e4676fc3c60")
        {
        }

        /// <summary>
        /// Hidden stops the designer from writing this value into generated code, and every
        /// property in the class carries it. The getter reports whatever the control returns; with
        /// no control attached it throws and labels the access as a PropertyGet.
        /// </summary>
        [DispId(1), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool IsOpened
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("IsOpened", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.IsOpened;
            }
        }

        /// <summary>
        /// The guard runs on every read, so a control that was never attached fails here rather
        /// than returning a default false.
        /// </summary>
        [DispId(2), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool IsCreated
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("IsCreated", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.IsCreated;
            }
        }

        /// <summary>
        /// Each read is a fresh call into the control; the wrapper keeps no cached copy, so two
        /// reads can differ if the control's state changes between them.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(3)]
        public virtual int SubKeyCounter
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("SubKeyCounter", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.SubKeyCounter;
            }
        }

        /// <summary>
        /// Returned as the control reports it, with no range check in the wrapper.
        /// </summary>
        [DispId(4), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int ValueCounter
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("ValueCounter", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ValueCounter;
            }
        }

        /// <summary>
        /// An int passed straight through from the control; the wrapper neither interprets nor
        /// validates it.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(5)]
        public virtual int HandleControl
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("HandleControl", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.HandleControl;
            }
        }

        /// <summary>
        /// Typed object because the interface member is; the value goes through without conversion,
        /// so callers must cast it to whatever the control puts in it.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(6)]
        public virtual object SubKeys
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("SubKeys", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.SubKeys;
            }
        }

        /// <summary>
        /// Like SubKeys, a pass-through object that the caller has to cast.
        /// </summary>
        [DispId(7), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual object ValueNames
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("ValueNames", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ValueNames;
            }
        }

        /// <summary>
        /// Strings are returned as the control gives them, and the wrapper does no null or empty
        /// check.
        /// </summary>
        [DispId(0x21), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string RootKey
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("RootKey", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RootKey;
            }
        }

        /// <summary>
        /// Read-only here, like every property in the class; the wrapper gives no setter, so this
        /// value can only change through the control's own methods.
        /// </summary>
        [DispId(0x22), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string SubKey
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("SubKey", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.SubKey;
            }
        }

        [DispId(0x23), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string Key
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("Key", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Key;
            }
        }

        /// <summary>
        /// Another object pass-through; the wrapper does not relate it to SubKeys or compare the
        /// two.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(0x2a)]
        public virtual object SubKeysVariant
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("SubKeysVariant", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.SubKeysVariant;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(0x2b)]
        public virtual object ValueNamesVariant
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("ValueNamesVariant", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ValueNamesVariant;
            }
        }

        /// <summary>
        /// Setters return the control's bool result unchanged. The wrapper raises nothing of its
        /// own when that result is false, so callers must check it.
        /// </summary>
        public virtual bool SetBinaryDataVariant(string name, object value)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("SetBinaryDataVariant", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetBinaryDataVariant(name, value);
        }

        /// <summary>
        /// The result goes through as an object and is not copied or converted here.
        /// </summary>
        public virtual object GetBinaryDataVariant(string name)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("GetBinaryDataVariant", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetBinaryDataVariant(name);
        }

        /// <summary>
        /// The value is forwarded as an object, with no type check in the wrapper.
        /// </summary>
        public virtual bool SetMultiStringVariant(string name, object value)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("SetMultiStringVariant", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetMultiStringVariant(name, value);
        }

        public virtual object GetMultiStringVariant(string name)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("GetMultiStringVariant", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetMultiStringVariant(name);
        }

        /// <summary>
        /// The list argument is an untyped object, and the wrapper leaves its shape for the control
        /// to accept or reject.
        /// </summary>
        public virtual bool SetMultiString(string name, object multiString)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("SetMultiString", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetMultiString(name, multiString);
        }

        public virtual object GetMultiString(string name)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("GetMultiString", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetMultiString(name);
        }

        /// <summary>
        /// Accepts any object and leaves the choice of how to store it to the control.
        /// </summary>
        public virtual bool SetValue(string name, object value)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("SetValue", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetValue(name, value);
        }

        /// <summary>
        /// Returns an object, so callers must cast it to the type they expect.
        /// </summary>
        public virtual object GetValue(string name)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("GetValue", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetValue(name);
        }

        /// <summary>
        /// The int is forwarded as is; the wrapper makes no check on its value.
        /// </summary>
        public virtual void Attach(int regKey)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("Attach", ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Attach(regKey);
        }

        /// <summary>
        /// Hands back the control's int result unchanged.
        /// </summary>
        public virtual int Detach()
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("Detach", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Detach();
        }

        /// <summary>
        /// The method labels a missing control as a MethodInvoke failure, as every method in the
        /// class does, while properties use PropertyGet.
        /// </summary>
        public virtual bool DeleteKey(string name)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("DeleteKey", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.DeleteKey(name);
        }

        public virtual bool DeleteValue(string name)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("DeleteValue", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.DeleteValue(name);
        }

        /// <summary>
        /// A false result comes from the control itself; a missing control throws instead of
        /// returning false.
        /// </summary>
        public virtual bool KeyExists(string regKey)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("KeyExists", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.KeyExists(regKey);
        }

        public virtual bool ValueExists(string name)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("ValueExists", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ValueExists(name);
        }

        /// <summary>
        /// A void member, so apart from the null guard the wrapper reports nothing back.
        /// </summary>
        public virtual void Flush()
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("Flush", ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Flush();
        }

        /// <summary>
        /// Because of [Optional], a C# caller may leave out flush, and the compiler then passes
        /// false, the default for bool. The wrapper forwards that value as though it had been
        /// given.
        /// </summary>
        public virtual void CloseKey([Optional] bool flush)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("CloseKey", ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.CloseKey(flush);
        }

        /// <summary>
        /// The buffer is an untyped object, handed on without copying or checks.
        /// </summary>
        public virtual bool SetBinaryData(string name, object buffer)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("SetBinaryData", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetBinaryData(name, buffer);
        }

        public virtual object GetBinaryData(string name)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("GetBinaryData", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetBinaryData(name);
        }

        /// <summary>
        /// Both strings are forwarded unchanged, null included.
        /// </summary>
        public virtual bool SetExpandString(string name, string value)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("SetExpandString", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetExpandString(name, value);
        }

        public virtual string GetExpandString(string name)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("GetExpandString", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetExpandString(name);
        }

        /// <summary>
        /// Both strings are forwarded unchanged, null included; any result comes only from the
        /// control.
        /// </summary>
        public virtual bool SetString(string name, string value)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("SetString", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetString(name, value);
        }

        public virtual string GetString(string name)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("GetString", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetString(name);
        }

        /// <summary>
        /// The bool goes through as given, with no conversion in the wrapper.
        /// </summary>
        public virtual bool SetBool(string name, bool value)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("SetBool", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetBool(name, value);
        }

        public virtual bool GetBool(string name)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("GetBool", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetBool(name);
        }

        /// <summary>
        /// The int goes through unchanged, so any range rule belongs to the control.
        /// </summary>
        public virtual bool SetInt(string name, int value)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("SetInt", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetInt(name, value);
        }

        public virtual int GetInt(string name)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("GetInt", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetInt(name);
        }

        /// <summary>
        /// A C# caller may leave out options and samDesired thanks to [Optional]; both then reach
        /// the control as 0, with no range checks here.
        /// </summary>
        public virtual bool OpenKey(string regKey, [Optional] int options, [Optional] int samDesired)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("OpenKey", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.OpenKey(regKey, options, samDesired);
        }

        /// <summary>
        /// Has the same signature and defaults as OpenKey, and it also forwards the control's bool
        /// result unchanged.
        /// </summary>
        public virtual bool CreateKey(string regKey, [Optional] int options, [Optional] int samDesired)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("CreateKey", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.CreateKey(regKey, options, samDesired);
        }

        /// <summary>
        /// Where the host has no ActiveX support (Mono), base.CreateHandle throws
        /// NotSupportedException and never attaches the control. The control is invisible at run
        /// time, so the wrapper goes on without a window and attaches it here, once, giving it the
        /// OcxState a live control has.
        /// </summary>
        protected override void CreateHandle()
        {
            // Only NotSupportedException is caught, so any other failure from base.CreateHandle
            // reaches the caller unchanged.
            try
            {
                base.CreateHandle();
            }
            catch (NotSupportedException)
            {
                // The null test stops a second CreateHandle call from attaching again once a
                // control is already in place.
                if (this.ocx == null)
                {
                    this.AttachInterfaces();
                    // AttachInterfaces hides its own errors, so success is judged only by whether
                    // ocx is now set; if it is not, OcxState stays untouched and every member goes
                    // on throwing.
                    if (this.ocx != null)
                    {
                        // The state wraps a new, empty MemoryStream, so the control receives no
                        // saved property data.
                        this.OcxState = new AxHost.State(new MemoryStream(), 1, false, null);
                    }
                }
            }
        }

        /// <summary>
        /// Overrides the AxHost step that binds the wrapper to the created control; it runs from
        /// AxHost or from the fallback in CreateHandle. The cast and the assignment happen in one
        /// statement, so a failure leaves ocx at whatever value it held before.
        /// </summary>
        protected override void AttachInterfaces()
        {
            // A non-null GetOcx result is always used. The ProgId path is taken only when GetOcx
            // returns null, and it is not tried even if the existing object fails the cast.
            try
            {
                // Without COM GetOcx stays null, and the control is made from its ProgId. If that
                // fails or the object does not implement IRegistryAx, the exception is discarded
                // and ocx stays null. Every property and method then throws
                // InvalidActiveXStateException instead of reaching the control.
                this.ocx = (IRegistryAx) (base.GetOcx() ?? Interaction.CreateObject("RegistryLib.RegistryAx"));
            }
            catch (Exception)
            {
            }
        }
    }
}
