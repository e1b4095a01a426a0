// Stands in for AxHelixProducerLib.AxHelixProducer, the Helix Producer ActiveX control: it encodes the job with ffmpeg.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using System.Xml;
using HelixProducerLib;

namespace AxHelixProducerLib {

    /// <summary>
    /// Reads the job XML (input file, resize and incrustation prefilters, clip info, audiences,
    /// destination file) and encodes the input to RealMedia (rv20 video, ac3 audio) with ffmpeg.
    /// ffmpeg cannot embed RealMedia events, so they go, one "start TAB duration TAB value" a line,
    /// to "destination.events.txt". Events are raised on the thread that called StartJob.
    /// </summary>
    public class AxHelixProducer : Control, ISupportInitialize {
        private readonly List<string> events = new List<string>();
        private Process ffmpeg;
        private volatile bool running, cancelled;
        private SynchronizationContext ui;
        private static readonly CultureInfo Inv = CultureInfo.InvariantCulture;

        public ContainerControl ContainingControl { get; set; }
        public AxHost.State OcxState { get; set; }
        public bool EnableRealMediaEvents { get; set; }
        public string JobXMLString { get; set; }
        public bool IsRunning { get { return running; } }

        public event _IProducerCtrlEvents_OnProgressEventHandler OnProgress;
        public event _IProducerCtrlEvents_OnEventEventHandler OnEvent;
        public event EventHandler OnJobDone;

        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>The events belong to the next job; StartJob writes them out and clears them.</summary>
        public virtual void AddRealMediaEvent(eRMEventType rMEventType, string bstrEventValue, double lfStartTimeInSecs, double lfDurationInSecs) {
            events.Add(lfStartTimeInSecs.ToString(Inv) + "\t" + lfDurationInSecs.ToString(Inv) + "\t" + bstrEventValue);
        }

        public virtual void StartJob() {
            XmlDocument doc = new XmlDocument();
            doc.LoadXml(JobXMLString);
            XmlNamespaceManager ns = new XmlNamespaceManager(doc.NameTable);
            ns.AddNamespace("j", doc.DocumentElement.NamespaceURI);
            string input = Local(doc.SelectSingleNode("/j:job/j:inputs/j:input/j:filename", ns).InnerText);
            string output = Local(doc.SelectSingleNode("/j:job/j:parOutputs/j:output/j:destinations/j:destination/j:filename", ns).InnerText);

            // Prefilters in job order: the overlays, then the resize that LocalPublisher puts last.
            StringBuilder args = new StringBuilder("-v error -nostats -y -progress pipe:1 -i " + Q(input));
            StringBuilder graph = new StringBuilder();
            string cur = "0:v";
            int inputs = 0, n = 0;
            foreach (XmlNode p in doc.SelectNodes("/j:job/j:inputs/j:input/j:prefilters/j:prefilter", ns)) {
                Func<string, string> v = name => { XmlNode e = p.SelectSingleNode("j:" + name, ns); return e == null ? "" : e.InnerText; };
                if (v("enabled").Equals("false", StringComparison.OrdinalIgnoreCase)) continue;
                if (v("pluginName") == "rn-prefilter-videoresize") {
                    graph.AppendFormat("[{0}]scale={1}:{2}[v{3}];", cur, v("videoResizeWidth"), v("videoResizeHeight"), ++n);
                } else if (v("pluginName") == "sl-prefilter-incrustation") {
                    args.Append(" -i " + Q(Local(v("incrustationFilename"))));
                    string image = "format=rgba";
                    if (v("incrustationTransparencyEnabled").Equals("true", StringComparison.OrdinalIgnoreCase))
                        image += string.Format(Inv, ",colorkey=0x{0:X2}{1:X2}{2:X2}:{3}", (int)Num(v("incrustationTransparencyColorRedValue"), 0),
                            (int)Num(v("incrustationTransparencyColorGreenValue"), 0), (int)Num(v("incrustationTransparencyColorBlueValue"), 0),
                            Math.Max(0.01, Num(v("incrustationTransparencyTolerance"), 0) / 255));
                    double alpha = Num(v("incrustationAlphaBlendingValue"), 1), start = Num(v("incrustationStartTime"), 0), end = Num(v("incrustationEndTime"), -1);
                    if (alpha < 1) image += ",colorchannelmixer=aa=" + alpha.ToString(Inv);
                    // An end before the start (a length of -1) keeps the image to the end of the media.
                    string when = end > start ? string.Format(Inv, "between(t,{0},{1})", start, end) : string.Format(Inv, "gte(t,{0})", start);
                    graph.AppendFormat("[{0}:v]{1}[i{0}];[{2}][i{0}]overlay={3}:{4}:enable='{5}'[v{6}];", ++inputs, image, cur,
                        v("incrustationImagePositionX"), v("incrustationImagePositionY"), when, ++n);
                } else continue;
                cur = "v" + n;
            }
            // rv20 needs a width and a height that are multiples of 4.
            graph.AppendFormat("[{0}]scale=trunc(iw/4)*4:trunc(ih/4)*4,format=yuv420p[out]", cur);
            // One probe of the input: its streams' types ("codec_type=video", ...) and its duration.
            string probe = Run("ffprobe", "-v error -show_entries stream=codec_type:format=duration -of default=nw=1 " + Q(input)).StandardOutput.ReadToEnd();
            double duration = 0;
            foreach (string line in probe.Split('\n'))
                if (line.StartsWith("duration=")) duration = Num(line.Substring(9).Trim(), 0);
            // A sound-only input has no picture for the prefilters: only its sound is encoded.
            bool video = probe.Contains("codec_type=video");
            args.Append(video ? " -filter_complex " + Q(graph.ToString()) + " -map [out] -map 0:a?" : " -vn");

            string[] names = { "Title", "Author", "Copyright", "Description" }, keys = { "title", "author", "copyright", "comment" };
            foreach (XmlNode e in doc.SelectNodes("/j:job/j:clipInfo/j:entry", ns)) {
                int k = Array.IndexOf(names, e.SelectSingleNode("j:name", ns).InnerText);
                if (k >= 0) args.Append(" -metadata " + Q(keys[k] + "=" + e.SelectSingleNode("j:value", ns).InnerText));
            }
            // One stream at the highest average bitrate of the job's audiences.
            double rate = 0;
            foreach (XmlNode b in doc.SelectNodes("/j:job/j:audiences/j:audience/j:avgBitrate", ns)) rate = Math.Max(rate, Num(b.InnerText, 0));
            if (rate > 0) args.Append(" -b:v " + rate.ToString(Inv));
            args.Append(" -c:v rv20 -c:a ac3 -ar 44100 -f rm " + Q(output));

            if (EnableRealMediaEvents) File.WriteAllLines(output + ".events.txt", events.ToArray());
            events.Clear();

            ui = SynchronizationContext.Current;
            cancelled = false;
            ffmpeg = Run("ffmpeg", args.ToString());
            running = true;
            Process proc = ffmpeg;
            new Thread(() => Watch(proc, duration)) { IsBackground = true }.Start();
        }

        /// <summary>ffmpeg ends on "q", writing out what it has encoded so far.</summary>
        public virtual void StopJob() {
            try { ffmpeg.StandardInput.Write("q"); ffmpeg.StandardInput.Flush(); } catch (Exception) { }
        }

        /// <summary>The caller waits on IsRunning without pumping messages, so it drops at once.</summary>
        public virtual void CancelJob() {
            cancelled = true;
            running = false;
            try { ffmpeg.Kill(); } catch (Exception) { }
        }

        // Reads ffmpeg's progress ("out_time_us=...") until it ends, then reports the end of the job.
        private void Watch(Process proc, double duration) {
            string line;
            while ((line = proc.StandardOutput.ReadLine()) != null) {
                long us;
                if (line.StartsWith("out_time_us=") && duration > 0 && long.TryParse(line.Substring(12), out us))
                    Progress((int)Math.Max(0, Math.Min(100, us / 1e4 / duration)), us / 1e6, line);
            }
            proc.WaitForExit();
            int code = proc.ExitCode;
            running = false;
            if (!cancelled && code == 0) Progress(100, duration, "");
            if (!cancelled && code != 0)
                Raise(() => { if (OnEvent != null) OnEvent(this, new _IProducerCtrlEvents_OnEventEvent(eProducerCrtlEventType.eEventTypeError, "ffmpeg exited with code " + code, "")); });
            Raise(() => { if (OnJobDone != null) OnJobDone(this, EventArgs.Empty); });
        }

        private void Progress(int percent, double seconds, string info) {
            Raise(() => { if (OnProgress != null) OnProgress(this, new _IProducerCtrlEvents_OnProgressEvent(eProducerCrtlEventType.eEventTypeInfo, percent, seconds, info)); });
        }

        private void Raise(Action a) {
            if (IsHandleCreated) BeginInvoke(a);
            else if (ui != null) ui.Post(s => a(), null);
            else a();
        }

        private static Process Run(string file, string args) {
            return Process.Start(new ProcessStartInfo(file, args) { UseShellExecute = false, CreateNoWindow = true, RedirectStandardInput = true, RedirectStandardOutput = true });
        }

        // Job paths are Windows paths: "C:\pub\x\video\x.rm" becomes "/pub/x/video/x.rm", ".\Graphics\a.png" "./Graphics/a.png".
        private static string Local(string path) {
            path = path.Replace('\\', '/');
            return path.Length > 1 && path[1] == ':' ? path.Substring(2) : path;
        }

        private static string Q(string s) {
            return "\"" + s.Replace("\\", "\\\\").Replace("\"", "\\\"") + "\"";
        }

        private static double Num(string s, double otherwise) {
            double d;
            return double.TryParse(s, NumberStyles.Float, Inv, out d) ? d : otherwise;
        }
    }

    public class _IProducerCtrlEvents_OnProgressEvent {
        public eProducerCrtlEventType eEventType;
        public int lPercentProgress;
        public double lfTimeInSeconds;
        public string bstrProgressXMLInfo;

        public _IProducerCtrlEvents_OnProgressEvent(eProducerCrtlEventType eEventType, int lPercentProgress, double lfTimeInSeconds, string bstrProgressXMLInfo) {
            this.eEventType = eEventType;
            this.lPercentProgress = lPercentProgress;
            this.lfTimeInSeconds = lfTimeInSeconds;
            this.bstrProgressXMLInfo = bstrProgressXMLInfo;
        }
    }

    public class _IProducerCtrlEvents_OnEventEvent {
        public eProducerCrtlEventType eEventType;
        public string bstrEventXMLInfo;
        public string bstrMoreInfo;

        public _IProducerCtrlEvents_OnEventEvent(eProducerCrtlEventType eEventType, string bstrEventXMLInfo, string bstrMoreInfo) {
            this.eEventType = eEventType;
            this.bstrEventXMLInfo = bstrEventXMLInfo;
            this.bstrMoreInfo = bstrMoreInfo;
        }
    }

    public delegate void _IProducerCtrlEvents_OnEventEventHandler(object sender, _IProducerCtrlEvents_OnEventEvent e);

    public delegate void _IProducerCtrlEvents_OnProgressEventHandler(object sender, _IProducerCtrlEvents_OnProgressEvent e);
}
