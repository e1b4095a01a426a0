/*
 * Wraps a COM ActiveX control (HelixProducerLib.IProducerCtrl) as a Windows Forms AxHost, so forms
 * can host it and call it like a .NET control. Each property and method checks that the COM
 * interface has been attached and then forwards the call unchanged to it. Calls fail with
 * InvalidActiveXStateException until AxHost creates the control and AttachInterfaces fills the ocx
 * field. Events take the opposite path: the control calls AxHelixProducerEventMulticaster through
 * a connection point registered in CreateSink. The multicaster wraps the callback arguments in
 * small event classes and calls the matching RaiseOn method, which raises the public .NET event.
 */
#pragma warning disable 1591

namespace AxHelixProducerLib {
    

    /// <summary>
    /// ProducerCtrl Control Class
    /// </summary>
    [System.ComponentModel.DefaultEventAttribute("OnJobStarted")]
    [System.Windows.Forms.AxHost.ClsidAttribute("{66f8592d-33e8-11d7-8a24-00045a785b71}")]
    [System.ComponentModel.DesignTimeVisibleAttribute(true)]
    public class AxHelixProducer : System.Windows.Forms.AxHost {
        
        /// <summary>
        /// Typed COM interface of the hosted control, set only by AttachInterfaces. Every property
        /// and method checks it for null before forwarding, so it stays null until the control has
        /// been created and cast to this interface.
        /// </summary>
        private HelixProducerLib.IProducerCtrl ocx;
        
        /// <summary>
        /// Sink object that the control calls back through; CreateSink creates it with this wrapper
        /// as its parent, so callbacks reach this instance's events.
        /// </summary>
        private AxHelixProducerEventMulticaster eventMulticaster;
        
        /// <summary>
        /// Connection-point registration that links the multicaster to the control's
        /// _IProducerCtrlEvents source; DetachSink disconnects it.
        /// </summary>
        private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;
        
        /// <summary>
        /// Passes the control's class id to AxHost, which uses it to create the COM object. It must
        /// match the ClsidAttribute on the class, or the designer and the runtime would refer to
        /// different controls.
        /// </summary>
        public AxHelixProducer() : 
                base("66f8592d-33e8-11d7-8a24-00045a785b71") {
        }

        /// <summary>
        ///  version of the loaded ActiveX control.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual string VersionString {
            get {
                // Guard repeated in every member: with no attached interface, the call cannot
                // reach the control. This happens before the handle is created or when the cast in
                // AttachInterfaces failed.
                if ((this.ocx == null)) {
                    // The name and the PropertyGet kind go into the exception, so the caller can
                    // see which member was used too early and whether it was a read, a write or a
                    // method call.
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("VersionString", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Reads the value live from the control on each access; nothing is cached here, so
                // two reads can differ while a job runs.
                return this.ocx.VersionString;
            }
        }
        
        /// <summary>
        ///   Major version number.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual int MajorVersion {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MajorVersion", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // MajorVersion and MinorVersion are separate COM reads; a caller that combines
                // them with VersionString gets three independent calls.
                return this.ocx.MajorVersion;
            }
        }
        
        /// <summary>
        ///    Minor version number.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual int MinorVersion {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MinorVersion", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.MinorVersion;
            }
        }
        
        /// <summary>
        /// Duration (total) of the job to encode.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual double JobDuration {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("JobDuration", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Returned as the control reports it, with no unit conversion or rounding in this
                // wrapper.
                return this.ocx.JobDuration;
            }
        }
        
        /// <summary>
        /// Duration which elapsed so far.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual double ElapsedDuration {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ElapsedDuration", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Like JobDuration, this is read through on every access, so polling it from a
                // timer gives current values without any state held in the wrapper.
                return this.ocx.ElapsedDuration;
            }
        }
        
        /// <summary>
        /// Start time of the job.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual double JobStartTime {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("JobStartTime", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.JobStartTime;
            }
        }
        
        /// <summary>
        /// Indicates if control has a running job or not.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual bool IsRunning {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IsRunning", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // IsRunning and IsReady come from two different control properties and are not
                // combined or checked against each other here.
                return this.ocx.IsRunning;
            }
        }
        
        /// <summary>
        /// Returns ready status.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual bool IsReady {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IsReady", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.IsReady;
            }
        }
        
        /// <summary>
        ///  Sets and gets the current job file name.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual string JobFilename {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("JobFilename", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.JobFilename;
            }
            set {
                // Setters use the same guard as getters but report PropertySet, so a value
                // assigned before the control exists is rejected rather than stored for later.
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("JobFilename", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // The value is passed unchanged, with no null or empty check; how the control
                // treats null or an invalid path depends only on the control.
                this.ocx.JobFilename = value;
            }
        }
        
        /// <summary>
        ///   Sets and gets the current job as a string.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual string JobXMLString {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("JobXMLString", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // The job text is passed through as an opaque string; the wrapper neither parses
                // nor validates the XML in either direction.
                return this.ocx.JobXMLString;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("JobXMLString", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.JobXMLString = value;
            }
        }
        
        /// <summary>
        /// Sets gets the audio gain for the encoded audio.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual double AudioGain {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AudioGain", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.AudioGain;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AudioGain", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // No range check is done here, so any double, including negative or NaN, reaches
                // the control as given.
                this.ocx.AudioGain = value;
            }
        }
        
        /// <summary>
        ///   Log file name.  Set before running any other methods.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(22)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual string LogFilename {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LogFilename", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.LogFilename;
            }
            // Because of the null guard, this can only be set after the control has been attached,
            // which limits how early logging can be configured.
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LogFilename", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.LogFilename = value;
            }
        }
        
        /// <summary>
        ///  Log category for the log file.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(23)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual string LogFileCategory {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LogFileCategory", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.LogFileCategory;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LogFileCategory", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.LogFileCategory = value;
            }
        }
        
        /// <summary>
        /// Log category for log events which might be fired
        /// via OnLogMessage event.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(24)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual string LogEventsCategory {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LogEventsCategory", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.LogEventsCategory;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LogEventsCategory", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // The category chosen here and the DoLogEvents flag are both kept in the control;
                // the wrapper only forwards them, and OnLogMessage handlers are called only if the
                // event sink was connected.
                this.ocx.LogEventsCategory = value;
            }
        }
        
        /// <summary>
        /// Allow log events to be fired via OnLogMessage event.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(25)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual bool DoLogEvents {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DoLogEvents", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.DoLogEvents;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DoLogEvents", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // Turning this on affects the control only; .NET subscribers to OnLogMessage still
                // need the connection point that CreateSink sets up.
                this.ocx.DoLogEvents = value;
            }
        }
        
        /// <summary>
        /// Temporary (working) directory for intermediate files.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(27)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual string TempDirectory {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TempDirectory", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.TempDirectory;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TempDirectory", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // The directory values here and in the next properties are forwarded as plain
                // strings, with no existence or path-format check in the wrapper.
                this.ocx.TempDirectory = value;
            }
        }
        
        /// <summary>
        /// Directory which contains *.sdp audience definitions.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(28)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual string AudiencesDirectory {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AudiencesDirectory", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.AudiencesDirectory;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AudiencesDirectory", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.AudiencesDirectory = value;
            }
        }
        
        /// <summary>
        /// Directory which contains *.psd server definition files.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(29)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual string ServersDirectory {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ServersDirectory", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ServersDirectory;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ServersDirectory", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ServersDirectory = value;
            }
        }
        
        /// <summary>
        /// File name of the codec mapping file.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(30)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual string CodecMappingFilename {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CodecMappingFilename", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.CodecMappingFilename;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CodecMappingFilename", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // Forwarded like the directory properties; the file is read by the control, not by
                // this class.
                this.ocx.CodecMappingFilename = value;
            }
        }
        
        /// <summary>
        /// Fires all real-media / real-return events in the job.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(34)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual bool EnableRealMediaEvents {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableRealMediaEvents", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.EnableRealMediaEvents;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableRealMediaEvents", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // Forwarded as a flag; the events themselves are added with AddRealMediaEvent or
                // AddCustomRealMediaEvent.
                this.ocx.EnableRealMediaEvents = value;
            }
        }
        
        /// <summary>
        /// Raised from RaiseOnOnProgress when the control calls OnProgress on the multicaster. The
        /// sender is this wrapper, not the COM object.
        /// </summary>
        public event _IProducerCtrlEvents_OnProgressEventHandler OnProgress;
        
        /// <summary>
        /// Delivered only while the sink is connected; the arguments come from the control's
        /// OnLogMessage callback, wrapped in _IProducerCtrlEvents_OnLogMessageEvent.
        /// </summary>
        public event _IProducerCtrlEvents_OnLogMessageEventHandler OnLogMessage;
        
        public event _IProducerCtrlEvents_OnEventEventHandler OnEvent;
        
        /// <summary>
        /// Uses the standard EventHandler; the multicaster passes a fresh, empty EventArgs, so a
        /// handler learns nothing beyond the fact that the callback happened.
        /// </summary>
        public event System.EventHandler OnJobDone;
        
        /// <summary>
        /// Named in DefaultEventAttribute, so it is the event the Windows Forms designer wires up
        /// by default.
        /// </summary>
        public event System.EventHandler OnJobStarted;
        
        /// <summary>
        /// Arguments pass unchanged to the control; start time and duration are both given in
        /// seconds, as the parameter names show, with no check that they are non-negative.
        /// </summary>
        public virtual void AddRealMediaEvent(HelixProducerLib.eRMEventType rMEventType, string bstrEventValue, double lfStartTimeInSecs, double lfDurationInSecs) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AddRealMediaEvent", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.AddRealMediaEvent(rMEventType, bstrEventValue, lfStartTimeInSecs, lfDurationInSecs);
        }
        
        /// <summary>
        /// Same as AddRealMediaEvent, except that the event kind is a free-form name instead of an
        /// eRMEventType value.
        /// </summary>
        public virtual void AddCustomRealMediaEvent(string bstrEventName, string bstrEventValue, double lfStartTimeInSecs, double lfDurationInSecs) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AddCustomRealMediaEvent", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.AddCustomRealMediaEvent(bstrEventName, bstrEventValue, lfStartTimeInSecs, lfDurationInSecs);
        }
        
        /// <summary>
        /// Returns whatever the control gives back as a plain object; the caller must know which
        /// runtime type to cast it to for each eEnumerationType.
        /// </summary>
        public virtual object GetSystemConfig(HelixProducerLib.eEnumerationType eEnType) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetSystemConfig", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetSystemConfig(eEnType);
        }
        
        /// <summary>
        /// Returned untyped like GetSystemConfig; the result comes from the control, and this
        /// wrapper does not read ServersDirectory to build it.
        /// </summary>
        public virtual object GetServers() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetServers", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetServers();
        }
        
        /// <summary>
        /// Returned untyped; the control produces the list itself, and the wrapper neither reads
        /// nor filters AudiencesDirectory.
        /// </summary>
        public virtual object GetAudiences() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetAudiences", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetAudiences();
        }
        
        /// <summary>
        /// Forwarded without arguments; any buffering or writing of the log happens inside the
        /// control.
        /// </summary>
        public virtual void FlushLog() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("FlushLog", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.FlushLog();
        }
        
        /// <summary>
        /// The device id is a signed int here even though its name suggests an unsigned value, so
        /// ids above int.MaxValue cannot be passed through this wrapper.
        /// </summary>
        public virtual void LoadVideoDeviceDialog(int ulDeviceID, string bstrDialogName) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LoadVideoDeviceDialog", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.LoadVideoDeviceDialog(ulDeviceID, bstrDialogName);
        }
        
        public virtual void LoadAudioDeviceDialog(int ulDeviceID, string bstrDialogName) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LoadAudioDeviceDialog", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.LoadAudioDeviceDialog(ulDeviceID, bstrDialogName);
        }
        
        /// <summary>
        /// Uses the same int device id as the dialog loaders; the result is an untyped object from
        /// the control.
        /// </summary>
        public virtual object GetVideoDeviceDialogNames(int ulDeviceID) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetVideoDeviceDialogNames", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetVideoDeviceDialogNames(ulDeviceID);
        }
        
        public virtual object GetAudioDeviceDialogNames(int ulDeviceID) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetAudioDeviceDialogNames", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetAudioDeviceDialogNames(ulDeviceID);
        }
        
        /// <summary>
        /// Returned as an untyped object, like the other enumeration methods.
        /// </summary>
        public virtual object GetVideoDevices() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetVideoDevices", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetVideoDevices();
        }
        
        public virtual object GetAudioDevices() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetAudioDevices", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetAudioDevices();
        }
        
        /// <summary>
        /// Forwarded only; this does not detach the event sink or clear ocx, so the wrapper stays
        /// usable as far as its own state goes.
        /// </summary>
        public virtual void ReleaseResources() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ReleaseResources", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.ReleaseResources();
        }
        
        /// <summary>
        /// CancelJob and StopJob are separate calls on the control; the wrapper does not set or
        /// check IsRunning around either of them.
        /// </summary>
        public virtual void CancelJob() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CancelJob", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.CancelJob();
        }
        
        public virtual void StopJob() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StopJob", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.StopJob();
        }
        
        /// <summary>
        /// Returns as soon as the control's StartJob returns; start, progress and completion are
        /// reported through OnJobStarted, OnProgress and OnJobDone only if the sink is connected.
        /// </summary>
        public virtual void StartJob() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StartJob", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.StartJob();
        }
        
        /// <summary>
        /// Called by AxHost after the control exists. It relies on AttachInterfaces having set ocx,
        /// because the connection point is looked up on that object.
        /// </summary>
        protected override void CreateSink() {
            try {
                // A new multicaster is created on each call, with this wrapper as its parent so
                // that callbacks raise this instance's events.
                this.eventMulticaster = new AxHelixProducerEventMulticaster(this);
                // Connects the multicaster to the control's _IProducerCtrlEvents connection point
                // and keeps the cookie so DetachSink can undo it.
                this.cookie = new System.Windows.Forms.AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(HelixProducerLib._IProducerCtrlEvents));
            }
            catch (System.Exception) {
            }
        }
        
        /// <summary>
        /// Called by AxHost when the control is torn down. Every exception is caught, including the
        /// one thrown when no cookie was ever created, so detaching never reports an error.
        /// </summary>
        protected override void DetachSink() {
            try {
                this.cookie.Disconnect();
            }
            catch (System.Exception) {
            }
        }
        
        /// <summary>
        /// Called by AxHost once the COM object exists. GetOcx returns the raw control, and the
        /// cast gives the typed interface that every member uses.
        /// </summary>
        protected override void AttachInterfaces() {
            try {
                // If the cast throws, the exception is swallowed and ocx stays null. Every
                // property and method then throws InvalidActiveXStateException instead of reaching
                // the control.
                this.ocx = ((HelixProducerLib.IProducerCtrl)(this.GetOcx()));
            }
            catch (System.Exception) {
            }
        }
        
        /// <summary>
        /// Called only by the multicaster; it is internal, so the public event can be raised only
        /// from the control's callbacks.
        /// </summary>
        internal void RaiseOnOnProgress(object sender, _IProducerCtrlEvents_OnProgressEvent e) {
            // With no subscribers the delegate is null and the callback is dropped, so events with
            // no handlers cost only this check.
            if ((this.OnProgress != null)) {
                this.OnProgress(sender, e);
            }
        }
        
        internal void RaiseOnOnLogMessage(object sender, _IProducerCtrlEvents_OnLogMessageEvent e) {
            if ((this.OnLogMessage != null)) {
                this.OnLogMessage(sender, e);
            }
        }
        
        internal void RaiseOnOnEvent(object sender, _IProducerCtrlEvents_OnEventEvent e) {
            if ((this.OnEvent != null)) {
                this.OnEvent(sender, e);
            }
        }
        
        /// <summary>
        /// Receives the multicaster's empty EventArgs and the wrapper as sender, and forwards both
        /// to OnJobDone handlers.
        /// </summary>
        internal void RaiseOnOnJobDone(object sender, System.EventArgs e) {
            if ((this.OnJobDone != null)) {
                this.OnJobDone(sender, e);
            }
        }
        
        /// <summary>
        /// Last of the five raise methods; like the others it does no work besides the null check
        /// and the invocation.
        /// </summary>
        internal void RaiseOnOnJobStarted(object sender, System.EventArgs e) {
            if ((this.OnJobStarted != null)) {
                this.OnJobStarted(sender, e);
            }
        }
    }
    
    /// <summary>
    ///Interface _IProducerCtrlEvents_OnProgressEvent
    ///Supports: Event OnProgress    </summary>
    public class _IProducerCtrlEvents_OnProgressEvent {
        /// <summary>
        /// Kind of progress notification, copied directly from the control's callback argument.
        /// </summary>
        public HelixProducerLib.eProducerCrtlEventType eEventType;
        
        /// <summary>
        /// Percent as an int, passed exactly as the control sends it; no clamping to 0..100 happens
        /// here.
        /// </summary>
        public int lPercentProgress;
        
        /// <summary>
        /// Time in seconds from the callback, stored as given.
        /// </summary>
        public double lfTimeInSeconds;
        
        /// <summary>
        /// Extra progress detail as an XML string, which is not parsed.
        /// </summary>
        public string bstrProgressXMLInfo;
        
        /// <summary>
        /// Only copies the four callback values into public fields; the fields stay writable, so a
        /// handler can change what later handlers of the same event see.
        /// </summary>
        public _IProducerCtrlEvents_OnProgressEvent(HelixProducerLib.eProducerCrtlEventType eEventType, int lPercentProgress, double lfTimeInSeconds, string bstrProgressXMLInfo) {
            this.eEventType = eEventType;
            this.lPercentProgress = lPercentProgress;
            this.lfTimeInSeconds = lfTimeInSeconds;
            this.bstrProgressXMLInfo = bstrProgressXMLInfo;
        }
    }
    
    /// <summary>
    ///Interface _IProducerCtrlEvents_OnLogMessageEvent
    ///Supports: Event OnLogMessage    </summary>
    public class _IProducerCtrlEvents_OnLogMessageEvent {
        /// <summary>
        /// Number the control assigned to the message, stored as given.
        /// </summary>
        public int lMessageNumber;
        
        public string bstrMessageString;
        
        /// <summary>
        /// Time stamp marshalled from the control, not taken from the .NET clock.
        /// </summary>
        public System.DateTime timeStamp;
        
        /// <summary>
        /// Category of this message as reported by the control; it is not filtered against
        /// LogEventsCategory here.
        /// </summary>
        public HelixProducerLib.eLogCategory eLogCategory;
        
        /// <summary>
        /// Copies the callback values without validation, in the same way as the progress event
        /// class.
        /// </summary>
        public _IProducerCtrlEvents_OnLogMessageEvent(int lMessageNumber, string bstrMessageString, System.DateTime timeStamp, HelixProducerLib.eLogCategory eLogCategory) {
            this.lMessageNumber = lMessageNumber;
            this.bstrMessageString = bstrMessageString;
            this.timeStamp = timeStamp;
            this.eLogCategory = eLogCategory;
        }
    }
    
    /// <summary>
    ///Interface _IProducerCtrlEvents_OnEventEvent
    ///Supports: Event OnEvent    </summary>
    public class _IProducerCtrlEvents_OnEventEvent {
        /// <summary>
        /// Same event-type enum as the progress class, so a handler can branch on it in the same
        /// way.
        /// </summary>
        public HelixProducerLib.eProducerCrtlEventType eEventType;
        
        /// <summary>
        /// XML detail of the event, kept as an unparsed string.
        /// </summary>
        public string bstrEventXMLInfo;
        
        public string bstrMoreInfo;
        
        /// <summary>
        /// Copies the three callback values into public fields.
        /// </summary>
        public _IProducerCtrlEvents_OnEventEvent(HelixProducerLib.eProducerCrtlEventType eEventType, string bstrEventXMLInfo, string bstrMoreInfo) {
            this.eEventType = eEventType;
            this.bstrEventXMLInfo = bstrEventXMLInfo;
            this.bstrMoreInfo = bstrMoreInfo;
        }
    }
    
    /// <summary>
    /// Implements the control's _IProducerCtrlEvents interface so the control can call it through
    /// the connection point. Each callback becomes a call on the parent wrapper.
    /// </summary>
    public class AxHelixProducerEventMulticaster : HelixProducerLib._IProducerCtrlEvents {
        
        /// <summary>
        /// Wrapper whose events are raised; it is set once in the constructor and also used as the
        /// sender of every event.
        /// </summary>
        private AxHelixProducer parent;
        
        public AxHelixProducerEventMulticaster(AxHelixProducer parent) {
            this.parent = parent;
        }

        /// <summary>
        /// Packs the four progress values into one object and passes it to the parent. The sender
        /// is the wrapper, not the COM source.
        /// </summary>
        public virtual void OnProgress(HelixProducerLib.eProducerCrtlEventType eEventType, int lPercentProgress, double lfTimeInSeconds, string bstrProgressXMLInfo) {
            this.parent.RaiseOnOnProgress(this.parent, new _IProducerCtrlEvents_OnProgressEvent(eEventType, lPercentProgress, lfTimeInSeconds, bstrProgressXMLInfo));
        }
        
        /// <summary>
        /// Packs the message values in their original order and passes them to RaiseOnOnLogMessage.
        /// </summary>
        public virtual void OnLogMessage(int lMessageNumber, string bstrMessageString, System.DateTime timeStamp, HelixProducerLib.eLogCategory eLogCategory) {
            this.parent.RaiseOnOnLogMessage(this.parent, new _IProducerCtrlEvents_OnLogMessageEvent(lMessageNumber, bstrMessageString, timeStamp, eLogCategory));
        }
        
        /// <summary>
        /// Packs the event type and both strings and passes them to RaiseOnOnEvent.
        /// </summary>
        public virtual void OnEvent(HelixProducerLib.eProducerCrtlEventType eEventType, string bstrEventXMLInfo, string bstrMoreInfo) {
            this.parent.RaiseOnOnEvent(this.parent, new _IProducerCtrlEvents_OnEventEvent(eEventType, bstrEventXMLInfo, bstrMoreInfo));
        }
        
        /// <summary>
        /// The control's job-done callback has no arguments, so a new empty EventArgs is built for
        /// the standard handler signature.
        /// </summary>
        public virtual void OnJobDone() {
            this.parent.RaiseOnOnJobDone(this.parent, new System.EventArgs());
        }
        
        /// <summary>
        /// Like OnJobDone; it reaches handlers of the wrapper's default event, OnJobStarted.
        /// </summary>
        public virtual void OnJobStarted() {
            this.parent.RaiseOnOnJobStarted(this.parent, new System.EventArgs());
        }
    }
    
    /// <summary>
    ///Represents the method that will handle the OnEvent event of a AxHelixProducer    </summary>
    public delegate void _IProducerCtrlEvents_OnEventEventHandler(object sender, _IProducerCtrlEvents_OnEventEvent e);
    
    /// <summary>
    ///Represents the method that will handle the OnLogMessage event of a AxHelixProducer    </summary>
    public delegate void _IProducerCtrlEvents_OnLogMessageEventHandler(object sender, _IProducerCtrlEvents_OnLogMessageEvent e);
    
    /// <summary>
    ///Represents the method that will handle the OnProgress event of a AxHelixProducer    </summary>
    public delegate void _IProducerCtrlEvents_OnProgressEventHandler(object sender, _IProducerCtrlEvents_OnProgressEvent e);
}
#pragma warning restore 1591
