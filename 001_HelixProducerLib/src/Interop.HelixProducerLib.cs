namespace HelixProducerLib
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    /// <summary>
    /// ClassInterface None means COM sees this sink only through _IProducerCtrlEvents, so the
    /// native component can call these methods but no extra class interface is generated.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _IProducerCtrlEvents_SinkHelper : _IProducerCtrlEvents
    {
        public _IProducerCtrlEvents_OnProgressEventHandler m_OnProgressDelegate;
        public _IProducerCtrlEvents_OnLogMessageEventHandler m_OnLogMessageDelegate;
        public _IProducerCtrlEvents_OnEventEventHandler m_OnEventDelegate;
        public _IProducerCtrlEvents_OnJobDoneEventHandler m_OnJobDoneDelegate;
        public _IProducerCtrlEvents_OnJobStartedEventHandler m_OnJobStartedDelegate;
        /// <summary>
        /// Cookie returned when this sink is advised on a connection point; it is needed to
        /// unadvise later, and zero here means the sink is not yet connected.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Internal so that only code in this assembly creates sinks; every delegate starts null,
        /// so events arriving before a handler is attached are dropped.
        /// </summary>
        internal _IProducerCtrlEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnProgressDelegate = null;
            this.m_OnLogMessageDelegate = null;
            this.m_OnEventDelegate = null;
            this.m_OnJobDoneDelegate = null;
            this.m_OnJobStartedDelegate = null;
        }

        /// <summary>
        /// Called from the native component. A null delegate means nobody listens, so the call
        /// returns without doing anything rather than throwing back across the COM boundary.
        /// </summary>
        public void OnProgress(eProducerCrtlEventType eEventType, int lEventCode, double lfPercentDone, string bstrUserMsg)
        {
            if (this.m_OnProgressDelegate != null)
            {
                this.m_OnProgressDelegate(eEventType, lEventCode, lfPercentDone, bstrUserMsg);
            }
        }

        /// <summary>
        /// The local time arrives as a DateTime even though the parameter is prefixed bstr;
        /// marshalling converts the COM date before this method runs.
        /// </summary>
        public void OnLogMessage(int lMessageCode, string bstrMessage, DateTime bstrLocalTime, eLogCategory eLogCategory)
        {
            if (this.m_OnLogMessageDelegate != null)
            {
                this.m_OnLogMessageDelegate(lMessageCode, bstrMessage, bstrLocalTime, eLogCategory);
            }
        }

        public void OnEvent(eProducerCrtlEventType eEventType, string bstrEventName, string bstrEventValue)
        {
            if (this.m_OnEventDelegate != null)
            {
                this.m_OnEventDelegate(eEventType, bstrEventName, bstrEventValue);
            }
        }

        public void OnJobDone()
        {
            if (this.m_OnJobDoneDelegate != null)
            {
                this.m_OnJobDoneDelegate();
            }
        }

        public void OnJobStarted()
        {
            if (this.m_OnJobStartedDelegate != null)
            {
                this.m_OnJobStartedDelegate();
            }
        }
    }

    /// <summary>
    /// Runtime-callable wrapper for the duration coclass. The Guid must match the registered class,
    /// or creating the object fails with a COM error.
    /// </summary>
    [Guid("80F6E410-210B-454C-B523-97D7C2541FF3"), ClassInterface(ClassInterfaceType.None), ComImport, TypeLibType((short) 2)]
    public class HelixDurationClass : IDuration, HelixDuration
    {
        /// <summary>
        /// Each DispId must equal the one in IDuration; late-bound callers dispatch by these
        /// numbers, not by method name.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetDuration([In] int ldays, [In] int lhrs, [In] int lmins, [In] double lfsecs);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        public virtual extern void AddDuration([In] int ldays, [In] int lhrs, [In] int lmins, [In] double lfsecs);
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddSeconds([In] double lfSeconds);
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddMinutes([In] int lMinutes);
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddHours([In] int lHours);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(10)]
        public virtual extern void AddDays([In] int ldays);
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetDurationAsString();
    }

    /// <summary>
    /// ComSourceInterfaces names the event interface the runtime connects a sink to when a handler
    /// is added through _IProducerCtrlEvents_Event; the list is terminated by double null
    /// characters, so removing them breaks the lookup.
    /// </summary>
    [Guid("66F8592D-33E8-11D7-8A24-00045A785B71"), ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType((short) 2), ComSourceInterfaces("HelixProducerLib._IProducerCtrlEvents\0\0")]
    public class HelixProducerClass : IProducerCtrl, HelixProducer, _IProducerCtrlEvents_Event
    {
        /// <summary>
        /// Declarations carry no managed body; InternalCall hands each call to the COM object
        /// behind this wrapper, so argument order and types must match the native interface
        /// exactly.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(12)]
        public virtual extern void StartJob();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(13)]
        public virtual extern void StopJob();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(14)]
        public virtual extern void CancelJob();
        /// <summary>
        /// Frees what the native component holds; call it after a job is stopped or cancelled,
        /// because the wrapper itself only drops its reference when it is collected.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(15)]
        public virtual extern void ReleaseResources();
        /// <summary>
        /// MarshalAs Struct returns a VARIANT, so callers get a boxed value such as an array and
        /// must cast it themselves.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x10)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetAudioDevices();
        [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetVideoDevices();
        [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(0x12), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern object GetAudioDeviceDialogNames([In] int ulDeviceID);
        [DispId(0x13), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetVideoDeviceDialogNames([In] int ulDeviceID);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(20)]
        public virtual extern void LoadAudioDeviceDialog([In] int ulDeviceID, [MarshalAs(UnmanagedType.BStr), In] string bstrDialogName);
        [DispId(0x15), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void LoadVideoDeviceDialog([In] int ulDeviceID, [MarshalAs(UnmanagedType.BStr), In] string bstrDialogName);
        [DispId(0x1a), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void FlushLog();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x1f)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetAudiences();
        [DispId(0x20), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetServers();
        [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(0x21), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern object GetSystemConfig([In] eEnumerationType eEnType);
        /// <summary>
        /// Start time and duration are in seconds as doubles, so events can be placed at sub-second
        /// positions in the stream.
        /// </summary>
        [DispId(0x23), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddCustomRealMediaEvent([MarshalAs(UnmanagedType.BStr), In] string bstrEventName, [In, MarshalAs(UnmanagedType.BStr)] string bstrEventValue, [In] double lfStartTimeInSecs, [In] double lfDurationInSecs);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x24)]
        public virtual extern void AddRealMediaEvent([In] eRMEventType RMEventType, [In, MarshalAs(UnmanagedType.BStr)] string bstrEventValue, [In] double lfStartTimeInSecs, [In] double lfDurationInSecs);
    }

    /// <summary>
    /// Dual, automation-compatible interface: it can be reached through the vtable or through
    /// IDispatch, so both the method order and the DispIds are part of the contract.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FOleAutomation | TypeLibTypeFlags.FDual), Guid("99A69374-E4A2-4609-8F04-1B0B53325FFC")]
    public interface IDuration
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        void SetDuration([In] int ldays, [In] int lhrs, [In] int lmins, [In] double lfsecs);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
        void AddDuration([In] int ldays, [In] int lhrs, [In] int lmins, [In] double lfsecs);
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
        void AddSeconds([In] double lfSeconds);
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
        void AddMinutes([In] int lMinutes);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
        void AddHours([In] int lHours);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(10)]
        void AddDays([In] int ldays);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(11)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetDurationAsString();
    }

    /// <summary>
    /// Methods must stay in this order because vtable slots follow declaration order; reordering
    /// them calls the wrong native method.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FOleAutomation | TypeLibTypeFlags.FDual), Guid("D5D9D0A5-4E61-489D-BE07-7A16674D9895")]
    public interface IProducerCtrl
    {
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
        void StartJob();
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall)]
        void StopJob();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(14)]
        void CancelJob();
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
        void ReleaseResources();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x10)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetAudioDevices();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x11)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetVideoDevices();
        [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(0x12), MethodImpl(MethodImplOptions.InternalCall)]
        object GetAudioDeviceDialogNames([In] int ulDeviceID);
        [DispId(0x13), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetVideoDeviceDialogNames([In] int ulDeviceID);
        [DispId(20), MethodImpl(MethodImplOptions.InternalCall)]
        void LoadAudioDeviceDialog([In] int ulDeviceID, [MarshalAs(UnmanagedType.BStr), In] string bstrDialogName);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x15)]
        void LoadVideoDeviceDialog([In] int ulDeviceID, [MarshalAs(UnmanagedType.BStr), In] string bstrDialogName);
        [DispId(0x1a), MethodImpl(MethodImplOptions.InternalCall)]
        void FlushLog();
        [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(0x1f), MethodImpl(MethodImplOptions.InternalCall)]
        object GetAudiences();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x20)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetServers();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x21)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetSystemConfig([In] eEnumerationType eEnType);
        [DispId(0x23), MethodImpl(MethodImplOptions.InternalCall)]
        void AddCustomRealMediaEvent([MarshalAs(UnmanagedType.BStr), In] string bstrEventName, [MarshalAs(UnmanagedType.BStr), In] string bstrEventValue, [In] double lfStartTimeInSecs, [In] double lfDurationInSecs);
        [DispId(0x24), MethodImpl(MethodImplOptions.InternalCall)]
        void AddRealMediaEvent([In] eRMEventType RMEventType, [MarshalAs(UnmanagedType.BStr), In] string bstrEventValue, [In] double lfStartTimeInSecs, [In] double lfDurationInSecs);
    }
}
