/*
 * Declares the managed view of a native COM producer control and a duration helper.
 * HelixProducerClass and HelixDurationClass are runtime-callable wrappers whose extern members
 * forward each call to the registered COM object, while IProducerCtrl and IDuration fix the vtable
 * and dispatch contract. HelixProducer and HelixDuration tie those interfaces to their classes
 * through CoClass, so `new HelixProducer()` creates the wrapper. Notifications travel the other
 * way: the native control calls _IProducerCtrlEvents methods on a _IProducerCtrlEvents_SinkHelper,
 * which passes the arguments to whichever delegate is set. _IProducerCtrlEvents_Event surfaces
 * those delegates as .NET events, and the enums carry the numeric codes that cross the boundary.
 */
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
        /// <summary>
        /// One delegate field per event method; each method below invokes only its own field, and
        /// the fields are public so code outside the class can assign them and read the cookie.
        /// </summary>
        public _IProducerCtrlEvents_OnProgressEventHandler m_OnProgressDelegate;
        public _IProducerCtrlEvents_OnLogMessageEventHandler m_OnLogMessageDelegate;
        public _IProducerCtrlEvents_OnEventEventHandler m_OnEventDelegate;
        /// <summary>
        /// OnJobDone and OnJobStarted carry no arguments, so a handler learns only that the
        /// transition happened and must query the producer, for example IsRunning, for anything
        /// more.
        /// </summary>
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
            // Fields already default to zero and null; these assignments spell out the unconnected
            // starting state that the cookie and null checks rely on.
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
        public void OnProgress(eProducerCrtlEventType eEventType, int lPercentProgress, double lfTimeInSeconds, string bstrProgressXMLInfo)
        {
            // Arguments are forwarded unchanged and in interface order, so bstrProgressXMLInfo
            // reaches the handler as raw text that the handler has to parse itself.
            if (this.m_OnProgressDelegate != null)
            {
                this.m_OnProgressDelegate(eEventType, lPercentProgress, lfTimeInSeconds, bstrProgressXMLInfo);
            }
        }

        /// <summary>
        /// The time stamp arrives as a DateTime; marshalling converts the COM date before this
        /// method runs.
        /// </summary>
        public void OnLogMessage(int lMessageNumber, string bstrMessageString, DateTime timeStamp, eLogCategory eLogCategory)
        {
            // eLogCategory arrives as its numeric value mapped onto the enum, so a native value of
            // 3 is seen here as eLogCategoryDebug.
            if (this.m_OnLogMessageDelegate != null)
            {
                this.m_OnLogMessageDelegate(lMessageNumber, bstrMessageString, timeStamp, eLogCategory);
            }
        }

        /// <summary>
        /// Uses the same null check as OnProgress; eEventType maps by number, so 2 reaches the
        /// handler as eEventTypeError, with two separate string payloads.
        /// </summary>
        public void OnEvent(eProducerCrtlEventType eEventType, string bstrEventXMLInfo, string bstrMoreInfo)
        {
            if (this.m_OnEventDelegate != null)
            {
                this.m_OnEventDelegate(eEventType, bstrEventXMLInfo, bstrMoreInfo);
            }
        }

        /// <summary>
        /// Without a handler the notification is lost, because the sink keeps no record that the
        /// job finished.
        /// </summary>
        public void OnJobDone()
        {
            if (this.m_OnJobDoneDelegate != null)
            {
                this.m_OnJobDoneDelegate();
            }
        }

        /// <summary>
        /// Same pattern as OnJobDone, with no state kept between calls.
        /// </summary>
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
    [Guid("80F6E410-210B-454C-B523-97D7C2541FF3"), ClassInterface(ClassInterfaceType.None), ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class HelixDurationClass : IDuration, HelixDuration
    {
        /// <summary>
        /// Each DispId must equal the one in IDuration; late-bound callers dispatch by these
        /// numbers, not by method name.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetDuration([In] int ldays, [In] int lhrs, [In] int lmins, [In] double lfsecs);
        /// <summary>
        /// DispIds jump from 1 to 6 and must stay that way: late-bound callers dispatch by number,
        /// so closing the gap would route calls to a different member.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        public virtual extern void AddDuration([In] int ldays, [In] int lhrs, [In] int lmins, [In] double lfsecs);
        /// <summary>
        /// Only this adder takes a double, so fractional seconds such as 1.5 can be added; the
        /// minute, hour and day adders take whole ints.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddSeconds([In] double lfSeconds);
        /// <summary>
        /// Takes whole minutes as a 32-bit int; how the total is stored is decided by the native
        /// object.
        /// </summary>
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddMinutes([In] int lMinutes);
        /// <summary>
        /// Whole hours as a 32-bit int, passed by value like the other adders.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddHours([In] int lHours);
        /// <summary>
        /// Whole days, the largest unit the adders accept.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(10)]
        public virtual extern void AddDays([In] int ldays);
        /// <summary>
        /// The BSTR result becomes a managed string; its format is produced entirely by the native
        /// object.
        /// </summary>
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetDurationAsString();
    }

    /// <summary>
    /// ComSourceInterfaces names the event interface the runtime connects a sink to when a handler
    /// is added through _IProducerCtrlEvents_Event; the list is terminated by double null
    /// characters, so removing them breaks the lookup.
    /// </summary>
    [Guid("66F8592D-33E8-11D7-8A24-00045A785B71"), ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), ComSourceInterfaces("HelixProducerLib._IProducerCtrlEvents\0\0")]
    public class HelixProducerClass : IProducerCtrl, HelixProducer, _IProducerCtrlEvents_Event
    {
        /// <summary>
        /// Each extern event mirrors one method of _IProducerCtrlEvents and shares its delegate
        /// type with the matching field of the sink helper, which is how a handler added here ends
        /// up being called.
        /// </summary>
        public virtual extern event _IProducerCtrlEvents_OnProgressEventHandler OnProgress;
        public virtual extern event _IProducerCtrlEvents_OnLogMessageEventHandler OnLogMessage;
        public virtual extern event _IProducerCtrlEvents_OnEventEventHandler OnEvent;
        public virtual extern event _IProducerCtrlEvents_OnJobDoneEventHandler OnJobDone;
        public virtual extern event _IProducerCtrlEvents_OnJobStartedEventHandler OnJobStarted;
        /// <summary>
        /// Declarations carry no managed body; InternalCall hands each call to the COM object
        /// behind this wrapper, so argument order and types must match the native interface
        /// exactly.
        /// </summary>
        [DispId(1)]
        public virtual extern string VersionString { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        /// <summary>
        /// Read-only, like VersionString; the wrapper caches nothing, so every read is a call into
        /// the native object.
        /// </summary>
        [DispId(2)]
        public virtual extern int MajorVersion { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(3)]
        public virtual extern int MinorVersion { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(4)]
        public virtual extern double JobDuration { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(5)]
        public virtual extern double ElapsedDuration { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(6)]
        public virtual extern double JobStartTime { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        /// <summary>
        /// IsRunning and IsReady have only getters, so managed code can read the control's state
        /// but can change it only through the job methods.
        /// </summary>
        [DispId(7)]
        public virtual extern bool IsRunning { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(8)]
        public virtual extern bool IsReady { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        /// <summary>
        /// JobFilename and JobXMLString both have setters; each assignment is a call into the
        /// native object rather than a stored field.
        /// </summary>
        [DispId(9)]
        public virtual extern string JobFilename { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(10)]
        public virtual extern string JobXMLString { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// A double with getter and setter; whatever range the native object accepts is enforced
        /// there, not in the wrapper.
        /// </summary>
        [DispId(11)]
        public virtual extern double AudioGain { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// StartJob, StopJob and CancelJob return nothing; a failing HRESULT from the native object
        /// surfaces in managed code as an exception.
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
        [MethodImpl(MethodImplOptions.InternalCall), DispId(16)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetAudioDevices();
        /// <summary>
        /// Returns a VARIANT like GetAudioDevices, so the result is an object that has to be cast.
        /// </summary>
        [DispId(17), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetVideoDevices();
        /// <summary>
        /// Takes a device id as a 32-bit int and returns a VARIANT, so the caller unboxes the names
        /// itself.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(18), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern object GetAudioDeviceDialogNames([In] int ulDeviceID);
        [DispId(19), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetVideoDeviceDialogNames([In] int ulDeviceID);
        /// <summary>
        /// The dialog name is marshalled as a BSTR; a null string crosses as a null BSTR, and what
        /// the native side does with that is up to it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(20)]
        public virtual extern void LoadAudioDeviceDialog([In] int ulDeviceID, [MarshalAs(UnmanagedType.BStr), In] string bstrDialogName);
        [DispId(21), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void LoadVideoDeviceDialog([In] int ulDeviceID, [MarshalAs(UnmanagedType.BStr), In] string bstrDialogName);
        /// <summary>
        /// The log properties are plain BSTR round trips; the wrapper keeps no copy, so a read
        /// returns whatever the native object holds.
        /// </summary>
        [DispId(22)]
        public virtual extern string LogFilename { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(23)]
        public virtual extern string LogFileCategory { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(24)]
        public virtual extern string LogEventsCategory { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// A bool property; COM automation carries it as VARIANT_BOOL and the marshaller converts
        /// it both ways.
        /// </summary>
        [DispId(25)]
        public virtual extern bool DoLogEvents { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// Takes no arguments and returns nothing, so nothing here shows when the flush has
        /// finished.
        /// </summary>
        [DispId(26), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void FlushLog();
        /// <summary>
        /// TempDirectory, AudiencesDirectory, ServersDirectory and CodecMappingFilename are string
        /// paths handed to the native object unchanged.
        /// </summary>
        [DispId(27)]
        public virtual extern string TempDirectory { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(28)]
        public virtual extern string AudiencesDirectory { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(29)]
        public virtual extern string ServersDirectory { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(30)]
        public virtual extern string CodecMappingFilename { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// Like the device getters, the result is a boxed VARIANT that the caller must cast.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(31)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetAudiences();
        [DispId(32), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetServers();
        /// <summary>
        /// The enum crosses as its number, so passing eEnumerationCodecs sends 2 and
        /// eEnumerationAudiences sends 0.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(33), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern object GetSystemConfig([In] eEnumerationType eEnType);
        /// <summary>
        /// A bool switch that sits next to the two methods that add RealMedia events.
        /// </summary>
        [DispId(34)]
        public virtual extern bool EnableRealMediaEvents { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// Start time and duration are in seconds as doubles, so events can be placed at sub-second
        /// positions in the stream.
        /// </summary>
        [DispId(35), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddCustomRealMediaEvent([MarshalAs(UnmanagedType.BStr), In] string bstrEventName, [In, MarshalAs(UnmanagedType.BStr)] string bstrEventValue, [In] double lfStartTimeInSecs, [In] double lfDurationInSecs);
        /// <summary>
        /// Unlike AddCustomRealMediaEvent, the event kind is an enum rather than a name, so
        /// eRMEventTypeTitle crosses as 1 with the same value, start and duration arguments.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(36)]
        public virtual extern void AddRealMediaEvent([In] eRMEventType RMEventType, [In, MarshalAs(UnmanagedType.BStr)] string bstrEventValue, [In] double lfStartTimeInSecs, [In] double lfDurationInSecs);
    }

    /// <summary>
    /// Dual, automation-compatible interface: it can be reached through the vtable or through
    /// IDispatch, so both the method order and the DispIds are part of the contract.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FOleAutomation | TypeLibTypeFlags.FDual), Guid("99A69374-E4A2-4609-8F04-1B0B53325FFC")]
    public interface IDuration
    {
        /// <summary>
        /// The same DispIds appear on HelixDurationClass; the two lists must match or calls through
        /// the interface and through the class diverge.
        /// </summary>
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
        /// <summary>
        /// Returning a BSTR needs the MarshalAs on the interface as well as on the class.
        /// </summary>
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
        /// <summary>
        /// The DispIds here are the numbers used by IDispatch callers and repeat the ones on
        /// HelixProducerClass, from 1 to 36 without gaps.
        /// </summary>
        [DispId(1)]
        string VersionString { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(2)]
        int MajorVersion { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(3)]
        int MinorVersion { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(4)]
        double JobDuration { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(5)]
        double ElapsedDuration { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(6)]
        double JobStartTime { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(7)]
        bool IsRunning { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(8)]
        bool IsReady { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(9)]
        string JobFilename { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(10)]
        string JobXMLString { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(11)]
        double AudioGain { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// StartJob, StopJob, CancelJob and ReleaseResources occupy consecutive vtable slots after
        /// the properties, so their order cannot change independently of the native interface.
        /// </summary>
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
        void StartJob();
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall)]
        void StopJob();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(14)]
        void CancelJob();
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
        void ReleaseResources();
        /// <summary>
        /// Every getter returning object is marked MarshalAs Struct so the VARIANT is unwrapped
        /// into a managed object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(16)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetAudioDevices();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(17)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetVideoDevices();
        [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(18), MethodImpl(MethodImplOptions.InternalCall)]
        object GetAudioDeviceDialogNames([In] int ulDeviceID);
        [DispId(19), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetVideoDeviceDialogNames([In] int ulDeviceID);
        /// <summary>
        /// Both dialog loaders take the device id first and the BSTR name second; swapping them
        /// would break the native signature.
        /// </summary>
        [DispId(20), MethodImpl(MethodImplOptions.InternalCall)]
        void LoadAudioDeviceDialog([In] int ulDeviceID, [MarshalAs(UnmanagedType.BStr), In] string bstrDialogName);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(21)]
        void LoadVideoDeviceDialog([In] int ulDeviceID, [MarshalAs(UnmanagedType.BStr), In] string bstrDialogName);
        [DispId(22)]
        string LogFilename { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(23)]
        string LogFileCategory { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(24)]
        string LogEventsCategory { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(25)]
        bool DoLogEvents { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(26), MethodImpl(MethodImplOptions.InternalCall)]
        void FlushLog();
        [DispId(27)]
        string TempDirectory { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(28)]
        string AudiencesDirectory { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(29)]
        string ServersDirectory { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(30)]
        string CodecMappingFilename { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// Attribute order on a member does not matter, but member order in the interface does.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(31), MethodImpl(MethodImplOptions.InternalCall)]
        object GetAudiences();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(32)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetServers();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(33)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetSystemConfig([In] eEnumerationType eEnType);
        /// <summary>
        /// The last property and the two event methods after it end the vtable; any new member has
        /// to follow the native interface's own order.
        /// </summary>
        [DispId(34)]
        bool EnableRealMediaEvents { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(35), MethodImpl(MethodImplOptions.InternalCall)]
        void AddCustomRealMediaEvent([MarshalAs(UnmanagedType.BStr), In] string bstrEventName, [MarshalAs(UnmanagedType.BStr), In] string bstrEventValue, [In] double lfStartTimeInSecs, [In] double lfDurationInSecs);
        [DispId(36), MethodImpl(MethodImplOptions.InternalCall)]
        void AddRealMediaEvent([In] eRMEventType RMEventType, [MarshalAs(UnmanagedType.BStr), In] string bstrEventValue, [In] double lfStartTimeInSecs, [In] double lfDurationInSecs);
    }

    /// <summary>
    /// The control's outgoing (event) interface, as the connection point sees it.
    /// </summary>
    [ComImport, Guid("B9F6B2A1-3D0E-4C8A-9E55-6F1A2C7D8E01"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface _IProducerCtrlEvents
    {
        /// <summary>
        /// The interface is dispatch-only, so the native side reaches these methods through
        /// IDispatch by DispId, and the numbers 1 to 5 must match its calls.
        /// </summary>
        [DispId(1)]
        void OnProgress([In] eProducerCrtlEventType eEventType, [In] int lPercentProgress, [In] double lfTimeInSeconds, [In, MarshalAs(UnmanagedType.BStr)] string bstrProgressXMLInfo);
        /// <summary>
        /// The COM DATE argument is converted to DateTime before the sink method runs.
        /// </summary>
        [DispId(2)]
        void OnLogMessage([In] int lMessageNumber, [In, MarshalAs(UnmanagedType.BStr)] string bstrMessageString, [In] DateTime timeStamp, [In] eLogCategory eLogCategory);
        [DispId(3)]
        void OnEvent([In] eProducerCrtlEventType eEventType, [In, MarshalAs(UnmanagedType.BStr)] string bstrEventXMLInfo, [In, MarshalAs(UnmanagedType.BStr)] string bstrMoreInfo);
        [DispId(4)]
        void OnJobDone();
        [DispId(5)]
        void OnJobStarted();
    }

    /// <summary>
    /// Each delegate has exactly the parameters of its interface method, because the sink hands the
    /// arguments over unchanged.
    /// </summary>
    public delegate void _IProducerCtrlEvents_OnProgressEventHandler(eProducerCrtlEventType eEventType, int lPercentProgress, double lfTimeInSeconds, string bstrProgressXMLInfo);
    public delegate void _IProducerCtrlEvents_OnLogMessageEventHandler(int lMessageNumber, string bstrMessageString, DateTime timeStamp, eLogCategory eLogCategory);
    public delegate void _IProducerCtrlEvents_OnEventEventHandler(eProducerCrtlEventType eEventType, string bstrEventXMLInfo, string bstrMoreInfo);
    /// <summary>
    /// The two job notifications use parameterless delegates, matching OnJobDone and OnJobStarted
    /// on the interface.
    /// </summary>
    public delegate void _IProducerCtrlEvents_OnJobDoneEventHandler();
    public delegate void _IProducerCtrlEvents_OnJobStartedEventHandler();

    /// <summary>
    /// The .NET events of the coclass; adding a handler advises a _IProducerCtrlEvents_SinkHelper.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_IProducerCtrlEvents), typeof(_IProducerCtrlEvents_SinkHelper)), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface _IProducerCtrlEvents_Event
    {
        /// <summary>
        /// Hidden from COM and from the type library; these events exist only for managed callers
        /// of the coclass.
        /// </summary>
        event _IProducerCtrlEvents_OnProgressEventHandler OnProgress;
        event _IProducerCtrlEvents_OnLogMessageEventHandler OnLogMessage;
        event _IProducerCtrlEvents_OnEventEventHandler OnEvent;
        event _IProducerCtrlEvents_OnJobDoneEventHandler OnJobDone;
        event _IProducerCtrlEvents_OnJobStartedEventHandler OnJobStarted;
    }

    /// <summary>
    /// Shares the Guid of IDuration, and CoClass makes `new HelixDuration()` create a
    /// HelixDurationClass.
    /// </summary>
    [ComImport, Guid("99A69374-E4A2-4609-8F04-1B0B53325FFC"), CoClass(typeof(HelixDurationClass))]
    public interface HelixDuration : IDuration
    {
    }

    /// <summary>
    /// Combines the control interface and its events, so a HelixProducer reference can both call
    /// methods and add handlers.
    /// </summary>
    [ComImport, Guid("D5D9D0A5-4E61-489D-BE07-7A16674D9895"), CoClass(typeof(HelixProducerClass))]
    public interface HelixProducer : IProducerCtrl, _IProducerCtrlEvents_Event
    {
    }

    /// <summary>
    /// Values cross the boundary as integers, so each explicit number must equal the native value;
    /// 0 to 2 order the event types from info to error.
    /// </summary>
    public enum eProducerCrtlEventType
    {
        eEventTypeInfo = 0,
        eEventTypeWarning = 1,
        eEventTypeError = 2
    }

    /// <summary>
    /// Four log levels, 0 to 3, with debug last; OnLogMessage receives one of them.
    /// </summary>
    public enum eLogCategory
    {
        eLogCategoryInfo = 0,
        eLogCategoryWarning = 1,
        eLogCategoryError = 2,
        eLogCategoryDebug = 3
    }

    /// <summary>
    /// The value chooses what GetSystemConfig enumerates, and it is sent as the integer shown.
    /// </summary>
    public enum eEnumerationType
    {
        eEnumerationAudiences = 0,
        eEnumerationServers = 1,
        eEnumerationCodecs = 2
    }

    /// <summary>
    /// Used only by AddRealMediaEvent, which sends the number shown here in place of the custom
    /// event name.
    /// </summary>
    public enum eRMEventType
    {
        eRMEventTypeURL = 0,
        eRMEventTypeTitle = 1,
        eRMEventTypeAuthor = 2,
        eRMEventTypeCopyright = 3
    }
}
