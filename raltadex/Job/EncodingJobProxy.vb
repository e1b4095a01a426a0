' Wraps an EncodingJob and fills it with the settings for an .rm or .rmvb encode: input and output
' files, a video resize step, deinterlace and image-overlay prefilters, and one of six preset
' audience groups. Choosing a preset, through the Audience property or SetResizeMode, deletes
' every audience on the job and rebuilds the media profile, the audiences and the file extension
' from the matching builder. The output size is held in this class and copied into a resize
' prefilter only when that prefilter is created, so a new size reaches the job only through
' SetResizeMode or PutResizePrefilterAtCurrentPosition. Save and Load persist the inner job plus
' the preset, the size and the aspect flag. Load then replays the Audience setter so the presets
' are rebuilt.
Imports System.Xml

Namespace Job
<Serializable()> _
Public Class EncodingJobProxy
    Implements WebTvFileIO.ISave, WebTvFileIO.ILoad


    ''' <summary>
    ''' The numeric value of each member matters in three ways. Save writes it, Load reads it, and
    ''' values 0 to 4 index TypeTextValue. Reordering or inserting members therefore changes the
    ''' meaning of saved files and shifts the display texts.
    ''' </summary>
    Public Enum AudienceType
        _MODEM56
        _CABLE128
        _LAN150
        _ADSL1024
        _WEBSERVER350
        ''' <summary>
        ''' This member is last and has no display text, so getAudienceTypeTextValue only accepts 0
        ''' to 4 and getAudienceType never returns this value.
        ''' </summary>
        _FAST_PREVIEW
    End Enum
    ''' <summary>
    ''' Picks the branch in SetPrefilter. Only the deinterlace and resize kinds are limited to one
    ''' instance on the input.
    ''' </summary>
    Public Enum PrefilterType
        IncrustationPrefilter
        DeInterlacePrefilter
        VideoResizePrefilter
    End Enum
    ''' <summary>
    ''' Everything set through this class ends up on this one job: clip info, files, prefilters,
    ''' profile and audiences. It is created once in the constructor, and Load fills that same
    ''' instance.
    ''' </summary>
    Private mJob As EncodingJob
    'We consider the aspect ratio as a pure video concept
    'The width/height ratio during resizing its MaintainAspectRatio = True
    Private mMaintainAspectRatio As Boolean
    ''' <summary>
    ''' Pixel size of the output. After SetResizeMode both values are multiples of four, but the
    ''' public setters store any value unchanged.
    ''' </summary>
    Private mOutputWidth As Integer
    Private mOutputHeight As Integer
    ''' <summary>
    ''' The current preset. It starts at 0, which is _MODEM56, through the enum default, but no
    ''' audience is built on the job until Audience is set or SetResizeMode runs.
    ''' </summary>
    Private mAudience As AudienceType
    ''' <summary>
    ''' SetPrefilter sets this to True whenever a resize is requested, even when the input is
    ''' missing or a resize prefilter already exists. It is cleared just before each
    ''' remove-and-re-add, and HasVideoResizePrefilter reports it.
    ''' </summary>
    Private mIsResizePrefilterOn As Boolean

    ''' <summary>
    ''' Codec name given to the video stream of every audience in every preset.
    ''' </summary>
    Private Const CODEC_NAME As String = "rv10"

    Public Sub New()


        ' The job exists from construction, so the pass-through members can use it at once.
        ' SetPrefilter leaves the job untouched while its Input is Nothing, so InputFile should be
        ' set before prefilters are added.
        mJob = New EncodingJob
        ' A size of zero means no size has been chosen yet. A resize prefilter created before
        ' SetResizeMode would carry 0 by 0.
        mOutputWidth = 0
        mOutputHeight = 0
        mMaintainAspectRatio = True
        mIsResizePrefilterOn = False
    End Sub

    ''' <summary>
    ''' Display texts indexed by AudienceType value, so their order must follow the enum: entry 0
    ''' belongs to _MODEM56 and entry 4 to _WEBSERVER350. getAudienceType matches strings against
    ''' these same entries, so changing a text also changes which input strings it recognises.
    ''' </summary>
    Private TypeTextValue() As String = {"Modem 56Kbps-ISDN64Kbps", "Cable 128-512Kbps", "Intranet LAN 150Kbps", "ADSL 1024-2048Kbps", "350Kbps Web server"}
    Public Function getAudienceTypeTextValue(ByVal type As Integer) As Object
        ' The index must be 0 to 4. Any other value, including 5 for _FAST_PREVIEW, falls outside
        ' the array and throws IndexOutOfRangeException.
        Return TypeTextValue(type)
    End Function

    Public Function getAudienceTypeNumber() As Integer
        ' Returns 5, the number of texts, which is one less than the number of AudienceType
        ' members. A caller looping from 0 to this count minus one lists every preset except
        ' _FAST_PREVIEW.
        Return TypeTextValue.Length
    End Function

    Public ReadOnly Property MaintainAspectRatio() As Boolean
        Get
            ' Reflects the flag passed to the last SetResizeMode or restored by Load. It starts as
            ' True.
            Return (mMaintainAspectRatio)
        End Get
    End Property

    Public Property OutputWidth() As Integer
        Get
            Return mOutputWidth
        End Get
        Set(ByVal value As Integer)
            ' Stored exactly as given. There is no rounding to multiples of four, and an existing
            ' resize prefilter keeps its old size until SetResizeMode or
            ' PutResizePrefilterAtCurrentPosition rebuilds it.
            mOutputWidth = value
        End Set
    End Property

    Public Property OutputHeight() As Integer
        Get
            Return (mOutputHeight)
        End Get
        Set(ByVal value As Integer)
            ' Same as OutputWidth: unrounded, and not pushed to the job until the resize prefilter
            ' is rebuilt.
            mOutputHeight = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as ".rm" and is overwritten by every preset builder; only the 350 Kbps web server
    ''' preset gives ".rmvb". It is not saved, so after Load its value comes from the preset that
    ''' the Audience setter replays.
    ''' </summary>
    Private mFileExtension As String = ".rm"
    Public ReadOnly Property FileExtension() As String
        Get
            Return mFileExtension
        End Get
    End Property
    ''' <summary>
    ''' Works out the output size from the requested box, snaps it to multiples of four, rebuilds
    ''' the resize prefilter with that size, then rebuilds the audiences of the current preset. With
    ''' MaintainAspectRatio, AspectRatio is width divided by height and keepWidth picks the side
    ''' that is kept. Example: Width 352, AspectRatio 16/9 and keepWidth True give a height of 198,
    ''' which the final snap lowers to 196.
    ''' </summary>
    Public Sub SetResizeMode(ByVal Width As Integer, ByVal Height As Integer, ByVal MaintainAspectRatio As Boolean, ByVal AspectRatio As Double, ByVal keepWidth As Boolean)
        If MaintainAspectRatio Then
            ' Snaps the requested Width and Height before they feed the aspect formula. The
            ' Integer arguments go to ByRef Double parameters, so Visual Basic passes converted
            ' copies and writes the snapped values back on return.
            CheckVideoResizingParameters(Width, Height)
            '30-8-2005 on 1 pixel de trop sur Modem
            If keepWidth Then
                mOutputWidth = Width
                ' CInt rounds halves to even, so 240.5 becomes 240, and the result may still not
                ' be a multiple of four until the snap below. An AspectRatio of zero makes this
                ' division infinite, and CInt then throws OverflowException.
                mOutputHeight = CInt(Width / AspectRatio)

            Else
                ' Keeps the height and derives the width. Example: Height 240 with AspectRatio
                ' 16/9 gives 426.67, CInt makes that 427, and the snap below turns 427 into 428.
                mOutputWidth = CInt(Height * AspectRatio)
                mOutputHeight = Height
            End If
        Else
            ' Without the aspect flag the box is taken as it is; only the snap below changes it.
            mOutputWidth = Width
            mOutputHeight = Height
        End If

        mMaintainAspectRatio = MaintainAspectRatio
        'Check video parameters (multiples of four)
        Dim w As Double
        Dim h As Double
        w = mOutputWidth
        h = mOutputHeight
        ' Every path goes through this snap. A remainder of 3 rounds up, while a remainder of 1 or
        ' 2 rounds down. So 321 and 322 become 320, and 323 becomes 324.
        CheckVideoResizingParameters(w, h)
        mOutputHeight = CInt(h)
        mOutputWidth = CInt(w)

        ' SetPrefilter refuses to add a resize prefilter while one is present. The old one must be
        ' removed first, or the job would keep the previous size.
        mJob.Input.RemovePrefilter(VideoResizePrefilter.defaultName)
        mIsResizePrefilterOn = False
        ' Adds a new resize prefilter built from the snapped size with quality "high". If the job
        ' has no input yet, nothing is added, but the flag is still raised.
        SetPrefilter(PrefilterType.VideoResizePrefilter)
        'Delete all existing audience
        mJob.DeleteAudiences()
        ' Rebuilds the preset for mAudience from scratch, replacing mJob.Profile and resetting
        ' mFileExtension.
        SelectAudience()



    End Sub
    ''' <summary>
    ''' Maps the stored preset to its builder. Each builder only adds audiences, so callers call
    ''' DeleteAudiences first. A value outside the six members, such as the -1 that getAudienceType
    ''' returns for unknown text, matches no case. In that case the job keeps its previous profile
    ''' and is left with no audiences.
    ''' </summary>
    Private Sub SelectAudience()
        Select Case mAudience
            Case AudienceType._ADSL1024
                SetADSL1024_2048KbpsAudience()
            Case AudienceType._CABLE128
                SetCable128_512KbpsAudience()
            Case AudienceType._LAN150
                SetIntranetLAN150KbpsAudience()
            Case AudienceType._MODEM56
                SetModem56KbpsISDN64KbpsAudience()
            Case AudienceType._WEBSERVER350
                Set350KbpsWebServerAudience()
            Case AudienceType._FAST_PREVIEW
                setFAST_PREVIEWAudience()
        End Select
    End Sub
    ''' <summary>
    ''' Removes and re-creates the resize prefilter so it carries the current mOutputWidth and
    ''' mOutputHeight as a freshly added entry. Unlike SetResizeMode, it does no snapping and leaves
    ''' the audiences alone.
    ''' </summary>
    Public Sub PutResizePrefilterAtCurrentPosition()
        mJob.Input.RemovePrefilter(VideoResizePrefilter.defaultName)
        mIsResizePrefilterOn = False
        SetPrefilter(PrefilterType.VideoResizePrefilter)
    End Sub
    Public Function HasVideoResizePrefilter() As Boolean
        ' True after any resize request made through SetPrefilter, or after Load finds a resize
        ' prefilter on the restored input. It returns the stored flag and does not query the job.
        Return (mIsResizePrefilterOn)
    End Function
    ''' <summary>
    ''' Rounds each value to the nearest multiple of four, with an exact half step (remainder 2)
    ''' going down. Width is handled first, and the loop stops as soon as both values are multiples,
    ''' so whole-number input settles in one pass. stepSize is an Object holding 4, so Mod and the
    ''' comparisons are resolved at run time.
    ''' </summary>
    Private Sub CheckVideoResizingParameters(ByRef width As Double, ByRef height As Double)
        Dim stepSize As Object = 4
        While (((width Mod stepSize) <> 0) Or ((height Mod stepSize) <> 0))
            If (width Mod stepSize > stepSize / 2) Then
                width = width + stepSize - (width Mod stepSize)
            ElseIf (width Mod stepSize > 0.0) Then
                width = width - (width Mod stepSize)
            End If

            ' Leaves height untouched when fixing the width alone made both values multiples. For
            ' example, (323, 240) ends as (324, 240).
            If (Not (((width Mod stepSize) <> 0) Or ((height Mod stepSize) <> 0))) Then Exit While

            If (height Mod stepSize > stepSize / 2) Then
                height = height + stepSize - (height Mod stepSize)
            ElseIf (height Mod stepSize > 0.0) Then
                height = height - (height Mod stepSize)
            End If
        End While

    End Sub


    Public Property InputFile() As String
        Get
            ' Reads the file name from whichever input object the job currently holds.
            Return mJob.Input.Filename
        End Get
        Set(ByVal Value As String)
            ' Replaces the whole input object, so prefilters added to the previous input do not
            ' carry over. mIsResizePrefilterOn keeps its old value, so set the input before adding
            ' prefilters.
            mJob.Input = New AvFileInput(Value)
        End Set
    End Property
    Public Property OutputFile() As String
        Get
            ' Reads the file name back from the output object the setter created. Before the
            ' setter runs, it reads whatever output EncodingJob holds.
            Return (mJob.Output.GetProperty(AvFileOutput.StringPropertyType.FileName))
        End Get
        Set(ByVal Value As String)
            ' A fresh output is created on each assignment, so only the file name and plugin name
            ' set here survive a change of output file.
            mJob.Output = New AvFileOutput()
            mJob.Output.SetProperty(AvFileOutput.StringPropertyType.FileName, Value)
            mJob.Output.SetProperty(AvFileOutput.StringPropertyType.PluginName, "rn-file-realmedia")
        End Set
    End Property


    ''' <summary>
    ''' Turns an overlay event into a new, enabled IncrustationPrefilter and returns it without
    ''' attaching it to the job. To add it, pass it to SetPrefilter with
    ''' PrefilterType.IncrustationPrefilter. Timing, image position, transparency key colour,
    ''' tolerance, alpha, stretch flag and image path are copied from the event. For text events the
    ''' font colour is copied as well.
    ''' </summary>
    Public Function AddIncrustationPrefilter(ByVal ie As Events.IncrustationEvent) As IncrustationPrefilter
        Dim p As IncrustationPrefilter

        p = New IncrustationPrefilter()
        p.SetBoolProperty(IncrustationPrefilter.BoolPropertyType.Enabled, True)
        p.SetBoolProperty(IncrustationPrefilter.BoolPropertyType.incrustationStretchImage, ie.StretchImage)


        'Set text parameters (if any)
        If (TypeOf (ie) Is Events.TextIncrustationEvent) Then
            Dim tie As Events.TextIncrustationEvent
            tie = CType(ie, Events.TextIncrustationEvent)
            ' Text drawing is the inverse of the banner flag. A text event with BannerEnabled gets
            ' incrustationTextEnabled False, and one without it gets True.
            p.SetBoolProperty(IncrustationPrefilter.BoolPropertyType.incrustationTextEnabled, Not tie.BannerEnabled)
            ' This writes into the caller's event object, and tie is the same object as ie. So
            ' every banner event sends a transparency tolerance of 20 below and keeps 20
            ' afterwards.
            If tie.BannerEnabled Then
                'Added for banner issue
                tie.Tolerance = 20
            End If

            p.SetUintProperty(IncrustationPrefilter.UintPropertyType.incrustationTextColorRedValue, tie.FontColor.R)
            p.SetUintProperty(IncrustationPrefilter.UintPropertyType.incrustationTextColorGreenValue, tie.FontColor.G)
            p.SetUintProperty(IncrustationPrefilter.UintPropertyType.incrustationTextColorBlueValue, tie.FontColor.B)

        Else
            ' Events that are not text events always have text drawing switched off.
            p.SetBoolProperty(IncrustationPrefilter.BoolPropertyType.incrustationTextEnabled, False)
        End If


        p.SetBoolProperty(IncrustationPrefilter.BoolPropertyType.incrustationTransparencyEnabled, ie.Transparent)

        ' This is read after the banner branch, so a banner event contributes 20 here whatever
        ' tolerance it had before.
        p.SetUintProperty(IncrustationPrefilter.UintPropertyType.incrustationTransparencyTolerance, ie.Tolerance)

        p.SetUintProperty(IncrustationPrefilter.UintPropertyType.incrustationTransparencyColorRedValue, ie.Color.R)
        p.SetUintProperty(IncrustationPrefilter.UintPropertyType.incrustationTransparencyColorGreenValue, ie.Color.G)
        p.SetUintProperty(IncrustationPrefilter.UintPropertyType.incrustationTransparencyColorBlueValue, ie.Color.B)

        p.SetUintProperty(IncrustationPrefilter.UintPropertyType.incrustationImagePositionX, ie.ImagePosition.X)
        p.SetUintProperty(IncrustationPrefilter.UintPropertyType.incrustationImagePositionY, ie.ImagePosition.Y)

        p.SetDoubleProperty(IncrustationPrefilter.DoublePropertyType.incrustationStartTime, ie.Begin)
        ' The prefilter stores an absolute end time: Begin 5 and Length 10 give an end of 15, in
        ' the same units as Begin.
        p.SetDoubleProperty(IncrustationPrefilter.DoublePropertyType.incrustationEndTime, ie.Length + ie.Begin)
        p.SetDoubleProperty(IncrustationPrefilter.DoublePropertyType.incrustationAlphaBlendingValue, ie.Alpha)

        Dim s As System.Drawing.Point = New System.Drawing.Point(-1, -1)


        Dim imageFilename As String
        ' Uses the temporary resized copy of the image when the event reports one, and the
        ' original file path otherwise.
        If ie.IsImageResized Then
            imageFilename = ie.GetTmpImageResizedPath()
        Else
            imageFilename = ie.File.Path
        End If

        p.SetStringProperty(IncrustationPrefilter.StringPropertyType.incrustationFilename, imageFilename)

        If ((s.X <> -1) And (s.Y <> -1)) Then
            If (ie.IsImageResized) Then
                ie.IsImageResized = False
            End If
            ie.ImageResizingDimension = s
        End If

        Return p
    End Function
    ''' <summary>
    ''' Removes incrustation prefilters one at a time until the input reports none left, so any
    ''' number of overlays are cleared. It expects mJob.Input to be set.
    ''' </summary>
    Public Sub ClearAllIncrustationPrefilters()
        While (Not IsNothing(mJob.Input.GetPrefilter("sl-prefilter-incrustation")))
            mJob.Input.RemovePrefilter("sl-prefilter-incrustation")
        End While
    End Sub
    ''' <summary>
    ''' Adds one prefilter of the given kind to the input. That is either prefilterToAdd, which must
    ''' be of the matching class or the CType throws, or a default one when prefilterToAdd is
    ''' Nothing. Nothing happens to the job while Input is Nothing. Deinterlace and resize requests
    ''' are skipped if one with their name is already present. Incrustation prefilters are never
    ''' checked, so each call adds another.
    ''' </summary>
    Public Sub SetPrefilter(ByVal P As PrefilterType, Optional ByVal prefilterToAdd As Prefilter = Nothing)
        ' The flag is raised before any check, so it records that a resize was requested even when
        ' this call ends up adding nothing.
        If (P = PrefilterType.VideoResizePrefilter) Then mIsResizePrefilterOn = True
        If (Not IsNothing(mJob.Input)) Then
            Select Case P
                Case PrefilterType.IncrustationPrefilter
                    Dim xi As IncrustationPrefilter = CType(prefilterToAdd, IncrustationPrefilter)
                    ' With no argument, an unconfigured IncrustationPrefilter is added;
                    ' AddIncrustationPrefilter is the method that builds a configured one.
                    If (IsNothing(prefilterToAdd)) Then xi = New IncrustationPrefilter
                    mJob.Input.AddPrefilter(xi)
                Case PrefilterType.DeInterlacePrefilter
                    ' At most one deinterlace prefilter is allowed: a second request is ignored,
                    ' even if it passes a differently configured prefilterToAdd.
                    If (Not IsNothing(mJob.Input.GetPrefilter("rn-prefilter-deinterlace"))) Then
                        Exit Sub
                    Else
                        Dim xi As DeInterlacePrefilter = CType(prefilterToAdd, DeInterlacePrefilter)
                        If (IsNothing(prefilterToAdd)) Then
                            ' The default deinterlace prefilter is enabled, with deinterlacing and
                            ' inverse telecine on and Manual off.
                            xi = New DeInterlacePrefilter
                            xi.SetProperty(DeInterlacePrefilter.BoolPropertyType.DeInterlace, True)
                            xi.SetProperty(DeInterlacePrefilter.BoolPropertyType.Enabled, True)
                            xi.SetProperty(DeInterlacePrefilter.BoolPropertyType.InverTelecine, True)
                            xi.SetProperty(DeInterlacePrefilter.BoolPropertyType.Manual, False)
                        End If
                        mJob.Input.AddPrefilter(xi)
                    End If
                Case PrefilterType.VideoResizePrefilter
                    ' Same single-instance rule as deinterlace. To change the size, the existing
                    ' resize prefilter has to be removed first, as SetResizeMode and
                    ' PutResizePrefilterAtCurrentPosition do.
                    If (Not IsNothing(mJob.Input.GetPrefilter("rn-prefilter-videoresize"))) Then
                        Exit Sub
                    End If
                    Dim xi As VideoResizePrefilter = CType(prefilterToAdd, VideoResizePrefilter)
                    If (IsNothing(prefilterToAdd)) Then
                        xi = New VideoResizePrefilter
                        xi.SetBoolProperty(VideoResizePrefilter.BoolPropertyType.Enabled, True)
                        ' The size is copied when the prefilter is created; later changes to
                        ' mOutputWidth or mOutputHeight do not reach it.
                        xi.SetIntProperty(VideoResizePrefilter.IntPropertyType.videoResizeWidth, mOutputWidth)
                        xi.SetIntProperty(VideoResizePrefilter.IntPropertyType.videoResizeHeight, mOutputHeight)
                        xi.SetStringProperty(VideoResizePrefilter.StringPropertyType.videoResizeQuality, "high")
                    End If
                    mJob.Input.AddPrefilter(xi)
            End Select
        End If
    End Sub

    Public Property EnableTwoPasses() As Boolean
        Get
            ' Pass-through to the job, so the setting is stored and persisted with mJob rather
            ' than in this class.
            Return mJob.EnableTwoPasses
        End Get
        Set(ByVal value As Boolean)
            mJob.EnableTwoPasses = value
        End Set
    End Property

    Public Function GetClipInfo(ByVal T As EncodingJob.ClipInfoType) As String
        ' Clip info is read from and written to mJob only, so it is persisted inside the job
        ' element by Save.
        Return mJob.GetClipInfo(T)
    End Function
    Public Sub SetClipInfo(ByVal T As EncodingJob.ClipInfoType, ByVal Value As String)
        mJob.SetClipInfo(T, Value)
    End Sub
    ''' <summary>
    ''' Setting the preset always discards every audience on the job and rebuilds the profile, the
    ''' audiences and the file extension, even when the value is unchanged. Load relies on this to
    ''' restore them.
    ''' </summary>
    Public Property Audience() As AudienceType

        Get
            Return (mAudience)
        End Get
        Set(ByVal AudienceType As AudienceType)
            mAudience = AudienceType
            mJob.DeleteAudiences()
            SelectAudience()
        End Set

    End Property

    ''' <summary>
    ''' Fast preview preset: audio and video enabled and a single audience, "12k Substream for 28k
    ''' Dial-up", with average 10000 and maximum 12000. It holds one constant-bitrate video stream
    ''' at up to 15 frames per second, quality 30, plus four audio streams, and sets the extension
    ''' to ".rm".
    ''' </summary>
    Private Sub setFAST_PREVIEWAudience()
        mFileExtension = ".rm"

        Dim Profile As MediaProfile
        Dim Audience As Audience
        Dim VideoStream As VideoStream
        Dim AudioStream1 As AudioStream
        Dim AudioStream2 As AudioStream
        Dim AudioStream3 As AudioStream
        Dim AudioStream4 As AudioStream

        Profile = New MediaProfile

        Profile.SetBoolProperty(MediaProfile.BoolPropertyType.DisableAudio, False)
        Profile.SetBoolProperty(MediaProfile.BoolPropertyType.DisableVideo, False)
        Profile.SetStringProperty(MediaProfile.StringPropertyType.AudioMode, "music")
        Profile.SetStringProperty(MediaProfile.StringPropertyType.AudioResamplingQuality, "high")
        Profile.SetStringProperty(MediaProfile.StringPropertyType.VideoMode, "normal")


        ' The profile refers to audiences by name, so this string must equal the Name given to the
        ' audience built below; renaming one means renaming both.
        Profile.AddAudienceRef("12k Substream for 28k Dial-up")

        ' The new profile replaces the one already on the job. The caller has already cleared the
        ' audiences.
        mJob.Profile = Profile

        '---
        '28k niveau 1
        Audience = New Audience
        Audience.AvgBitrate = 10000
        Audience.MaxBitrate = 12000
        Audience.Name = "12k Substream for 28k Dial-up"

        ' Every preset uses the same video pattern: codec CODEC_NAME, loss protection off and
        ' start-up latency 4. Frame rate, key frame interval, quality and encoding type vary per
        ' audience.
        VideoStream = New VideoStream
        VideoStream.CodecName = CODEC_NAME
        VideoStream.PluginName = "rn-videocodec-realvideo"
        VideoStream.SetBoolProperty(VideoStream.BoolPropertyType.EnableLossProtection, False)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxFrameRate, 15)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxKeyFrameInterval, 10)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxStartUpLatency, 4)
        VideoStream.SetIntProperty(VideoStream.IntPropertyType.Quality, 30)
        VideoStream.SetStringProperty(VideoStream.StringPropertyType.EncodingType, "cbr")
        Audience.AddStream(VideoStream)

        ' This audience and every audience below get four audio streams, one for each pairing of
        ' music or voice with audio-video or audio-only presentation. Only the codec name and
        ' flavor change between audiences.
        AudioStream1 = New AudioStream
        AudioStream1.PluginName = "rn-audiocodec-realaudio"
        AudioStream1.CodecName = "cook"
        AudioStream1.CodecFlavor = "8"
        AudioStream1.StreamContext = New StreamContext(StreamContext.AudioModeType.Music, StreamContext.PresentationTypeType.AudioVideo)
        Audience.AddStream(AudioStream1)

        AudioStream2 = New AudioStream
        AudioStream2.PluginName = "rn-audiocodec-realaudio"
        AudioStream2.CodecName = "sipr"
        AudioStream2.CodecFlavor = "2"
        AudioStream2.StreamContext = New StreamContext(StreamContext.AudioModeType.Voice, StreamContext.PresentationTypeType.AudioVideo)
        Audience.AddStream(AudioStream2)

        AudioStream3 = New AudioStream
        AudioStream3.PluginName = "rn-audiocodec-realaudio"
        AudioStream3.CodecName = "cook"
        AudioStream3.CodecFlavor = "1"
        AudioStream3.StreamContext = New StreamContext(StreamContext.AudioModeType.Music, StreamContext.PresentationTypeType.AudioOnly)
        Audience.AddStream(AudioStream3)

        AudioStream4 = New AudioStream
        AudioStream4.PluginName = "rn-audiocodec-realaudio"
        AudioStream4.CodecName = "sipr"
        AudioStream4.CodecFlavor = "1"
        AudioStream4.StreamContext = New StreamContext(StreamContext.AudioModeType.Voice, StreamContext.PresentationTypeType.AudioOnly)
        Audience.AddStream(AudioStream4)

        ' The audience is handed to the job only after all of its streams have been attached.
        mJob.AddAudience(Audience)


    End Sub


    ''' <summary>
    ''' Modem and ISDN preset with three constant-bitrate audiences: 28k (average 20000, max 28000,
    ''' 10 fps), 56k (34000/56000, 10 fps) and 64k ISDN (50000/67000, 15 fps, quality 35). The
    ''' extension is ".rm".
    ''' </summary>
    Private Sub SetModem56KbpsISDN64KbpsAudience()
        mFileExtension = ".rm"

        Dim Profile As MediaProfile
        Dim Audience As Audience
        Dim VideoStream As VideoStream
        Dim AudioStream0 As AudioStream
        Dim AudioStream1 As AudioStream
        Dim AudioStream2 As AudioStream
        Dim AudioStream3 As AudioStream

        Profile = New MediaProfile

        Profile.SetBoolProperty(MediaProfile.BoolPropertyType.DisableAudio, False)
        Profile.SetBoolProperty(MediaProfile.BoolPropertyType.DisableVideo, False)
        Profile.SetStringProperty(MediaProfile.StringPropertyType.AudioMode, "music")
        Profile.SetStringProperty(MediaProfile.StringPropertyType.AudioResamplingQuality, "high")
        Profile.SetStringProperty(MediaProfile.StringPropertyType.VideoMode, "normal")


        ' These three strings must match the Names of the three audiences built below, one for
        ' one.
        Profile.AddAudienceRef("28k Dial-up")
        Profile.AddAudienceRef("56k Dial-up")
        Profile.AddAudienceRef("64k Single ISDN")


        mJob.Profile = Profile

        '---
        '28k niveau 1
        Audience = New Audience
        Audience.AvgBitrate = 20000
        Audience.MaxBitrate = 28000
        Audience.Name = "28k Dial-up"

        VideoStream = New VideoStream
        VideoStream.CodecName = CODEC_NAME
        VideoStream.PluginName = "rn-videocodec-realvideo"
        VideoStream.SetBoolProperty(VideoStream.BoolPropertyType.EnableLossProtection, False)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxFrameRate, 10)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxKeyFrameInterval, 10)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxStartUpLatency, 4)
        VideoStream.SetIntProperty(VideoStream.IntPropertyType.Quality, 30)
        VideoStream.SetStringProperty(VideoStream.StringPropertyType.EncodingType, "cbr")
        Audience.AddStream(VideoStream)

        AudioStream0 = New AudioStream
        AudioStream0.PluginName = "rn-audiocodec-realaudio"
        AudioStream0.CodecName = "cook"
        AudioStream0.CodecFlavor = "0"
        AudioStream0.StreamContext = New StreamContext(StreamContext.AudioModeType.Music, StreamContext.PresentationTypeType.AudioVideo)
        Audience.AddStream(AudioStream0)

        AudioStream1 = New AudioStream
        AudioStream1.PluginName = "rn-audiocodec-realaudio"
        AudioStream1.CodecName = "sipr"
        AudioStream1.CodecFlavor = "0"
        AudioStream1.StreamContext = New StreamContext(StreamContext.AudioModeType.Voice, StreamContext.PresentationTypeType.AudioVideo)
        Audience.AddStream(AudioStream1)

        AudioStream2 = New AudioStream
        AudioStream2.PluginName = "rn-audiocodec-realaudio"
        AudioStream2.CodecName = "cook"
        AudioStream2.CodecFlavor = "3"
        AudioStream2.StreamContext = New StreamContext(StreamContext.AudioModeType.Music, StreamContext.PresentationTypeType.AudioOnly)
        Audience.AddStream(AudioStream2)

        AudioStream3 = New AudioStream
        AudioStream3.PluginName = "rn-audiocodec-realaudio"
        AudioStream3.CodecName = "sipr"
        AudioStream3.CodecFlavor = "3"
        AudioStream3.StreamContext = New StreamContext(StreamContext.AudioModeType.Voice, StreamContext.PresentationTypeType.AudioOnly)
        Audience.AddStream(AudioStream3)

        mJob.AddAudience(Audience)


        '---
        '56k niveau 2
        Audience = New Audience
        Audience.AvgBitrate = 34000
        Audience.MaxBitrate = 56000
        Audience.Name = "56k Dial-up"


        VideoStream = New VideoStream
        VideoStream.CodecName = CODEC_NAME
        VideoStream.PluginName = "rn-videocodec-realvideo"
        VideoStream.SetBoolProperty(VideoStream.BoolPropertyType.EnableLossProtection, False)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxFrameRate, 10)
        ' Within this preset the key frame interval shrinks as the bitrate grows: 10, then 6, then
        ' 5.
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxKeyFrameInterval, 6)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxStartUpLatency, 4)
        VideoStream.SetIntProperty(VideoStream.IntPropertyType.Quality, 30)
        VideoStream.SetStringProperty(VideoStream.StringPropertyType.EncodingType, "cbr")
        Audience.AddStream(VideoStream)

        AudioStream0 = New AudioStream
        AudioStream0.PluginName = "rn-audiocodec-realaudio"
        AudioStream0.CodecName = "cook"
        AudioStream0.CodecFlavor = "15"
        AudioStream0.StreamContext = New StreamContext(StreamContext.AudioModeType.Music, StreamContext.PresentationTypeType.AudioVideo)
        Audience.AddStream(AudioStream0)

        AudioStream1 = New AudioStream
        AudioStream1.PluginName = "rn-audiocodec-realaudio"
        AudioStream1.CodecName = "sipr"
        AudioStream1.CodecFlavor = "0"
        AudioStream1.StreamContext = New StreamContext(StreamContext.AudioModeType.Voice, StreamContext.PresentationTypeType.AudioVideo)
        Audience.AddStream(AudioStream1)

        AudioStream2 = New AudioStream
        AudioStream2.PluginName = "rn-audiocodec-realaudio"
        AudioStream2.CodecName = "cook"
        AudioStream2.CodecFlavor = "20"
        AudioStream2.StreamContext = New StreamContext(StreamContext.AudioModeType.Music, StreamContext.PresentationTypeType.AudioOnly)
        Audience.AddStream(AudioStream2)

        AudioStream3 = New AudioStream
        AudioStream3.PluginName = "rn-audiocodec-realaudio"
        AudioStream3.CodecName = "cook"
        AudioStream3.CodecFlavor = "7"
        AudioStream3.StreamContext = New StreamContext(StreamContext.AudioModeType.Voice, StreamContext.PresentationTypeType.AudioOnly)
        Audience.AddStream(AudioStream3)

        mJob.AddAudience(Audience)


        '---
        '64k Isdn niveau 3
        Audience = New Audience
        Audience.AvgBitrate = 50000
        Audience.MaxBitrate = 67000
        Audience.Name = "64k Single ISDN"


        VideoStream = New VideoStream
        VideoStream.CodecName = CODEC_NAME
        VideoStream.PluginName = "rn-videocodec-realvideo"
        VideoStream.SetBoolProperty(VideoStream.BoolPropertyType.EnableLossProtection, False)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxFrameRate, 15)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxKeyFrameInterval, 5)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxStartUpLatency, 4)
        VideoStream.SetIntProperty(VideoStream.IntPropertyType.Quality, 35)
        VideoStream.SetStringProperty(VideoStream.StringPropertyType.EncodingType, "cbr")
        Audience.AddStream(VideoStream)

        AudioStream0 = New AudioStream
        AudioStream0.PluginName = "rn-audiocodec-realaudio"
        AudioStream0.CodecName = "cook"
        AudioStream0.CodecFlavor = "11"
        AudioStream0.StreamContext = New StreamContext(StreamContext.AudioModeType.Music, StreamContext.PresentationTypeType.AudioVideo)
        Audience.AddStream(AudioStream0)

        AudioStream1 = New AudioStream
        AudioStream1.PluginName = "rn-audiocodec-realaudio"
        AudioStream1.CodecName = "sipr"
        AudioStream1.CodecFlavor = "3"
        AudioStream1.StreamContext = New StreamContext(StreamContext.AudioModeType.Voice, StreamContext.PresentationTypeType.AudioVideo)
        Audience.AddStream(AudioStream1)

        AudioStream2 = New AudioStream
        AudioStream2.PluginName = "rn-audiocodec-realaudio"
        AudioStream2.CodecName = "cook"
        AudioStream2.CodecFlavor = "29"
        AudioStream2.StreamContext = New StreamContext(StreamContext.AudioModeType.Music, StreamContext.PresentationTypeType.AudioOnly)
        Audience.AddStream(AudioStream2)

        AudioStream3 = New AudioStream
        AudioStream3.PluginName = "rn-audiocodec-realaudio"
        AudioStream3.CodecName = "cook"
        AudioStream3.CodecFlavor = "7"
        AudioStream3.StreamContext = New StreamContext(StreamContext.AudioModeType.Voice, StreamContext.PresentationTypeType.AudioOnly)
        Audience.AddStream(AudioStream3)

        mJob.AddAudience(Audience)

    End Sub
    ''' <summary>
    ''' Web server preset: one audience, "350k VBR Download", with average 350000 and maximum
    ''' 480000. Its video runs at 30 fps with quality 100 and encoding type "vbrQuality". This is
    ''' the only preset that gives ".rmvb".
    ''' </summary>
    Private Sub Set350KbpsWebServerAudience()
        mFileExtension = ".rmvb"
        Dim Profile As MediaProfile
        Dim Audience As Audience
        Dim VideoStream As VideoStream
        Dim AudioStream0 As AudioStream
        Dim AudioStream1 As AudioStream
        Dim AudioStream2 As AudioStream
        Dim AudioStream3 As AudioStream

        ' Unlike the other presets, this profile sets no audio, video or resize properties, only
        ' the audience reference.
        Profile = New MediaProfile
        Profile.AddAudienceRef("350k VBR Download")
        mJob.Profile = Profile

        Audience = New Audience
        Audience.AvgBitrate = 350000
        Audience.MaxBitrate = 480000
        Audience.Name = "350k VBR Download"


        VideoStream = New VideoStream
        VideoStream.CodecName = CODEC_NAME
        VideoStream.PluginName = "rn-videocodec-realvideo"
        VideoStream.SetBoolProperty(VideoStream.BoolPropertyType.EnableLossProtection, False)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxFrameRate, 30)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxKeyFrameInterval, 10)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxStartUpLatency, 4)
        VideoStream.SetIntProperty(VideoStream.IntPropertyType.Quality, 100)
        VideoStream.SetStringProperty(VideoStream.StringPropertyType.EncodingType, "vbrQuality")
        Audience.AddStream(VideoStream)

        AudioStream0 = New AudioStream
        AudioStream0.PluginName = "rn-audiocodec-realaudio"
        AudioStream0.CodecName = "cook"
        AudioStream0.CodecFlavor = "28"
        AudioStream0.StreamContext = New StreamContext(StreamContext.AudioModeType.Music, StreamContext.PresentationTypeType.AudioVideo)
        Audience.AddStream(AudioStream0)

        AudioStream1 = New AudioStream
        AudioStream1.PluginName = "rn-audiocodec-realaudio"
        AudioStream1.CodecName = "cook"
        AudioStream1.CodecFlavor = "14"
        AudioStream1.StreamContext = New StreamContext(StreamContext.AudioModeType.Voice, StreamContext.PresentationTypeType.AudioVideo)
        Audience.AddStream(AudioStream1)

        AudioStream2 = New AudioStream
        AudioStream2.PluginName = "rn-audiocodec-realaudio"
        AudioStream2.CodecName = "cook"
        AudioStream2.CodecFlavor = "8"
        AudioStream2.StreamContext = New StreamContext(StreamContext.AudioModeType.Music, StreamContext.PresentationTypeType.AudioOnly)
        Audience.AddStream(AudioStream2)

        AudioStream3 = New AudioStream
        AudioStream3.PluginName = "rn-audiocodec-realaudio"
        AudioStream3.CodecName = "cook"
        AudioStream3.CodecFlavor = "14"
        AudioStream3.StreamContext = New StreamContext(StreamContext.AudioModeType.Voice, StreamContext.PresentationTypeType.AudioOnly)
        Audience.AddStream(AudioStream3)

        mJob.AddAudience(Audience)


    End Sub

    ''' <summary>
    ''' ADSL preset with three constant-bitrate audiences at 30 fps: 384k (350000/384000, quality
    ''' 77), 512k (480000/512000, quality 84) and 768k (700000/768000, quality 88). The extension is
    ''' ".rm".
    ''' </summary>
    Private Sub SetADSL1024_2048KbpsAudience()
        mFileExtension = ".rm"
        Dim Profile As MediaProfile
        Dim Audience As Audience
        Dim VideoStream As VideoStream
        Dim AudioStream0 As AudioStream
        Dim AudioStream1 As AudioStream
        Dim AudioStream2 As AudioStream
        Dim AudioStream3 As AudioStream

        Profile = New MediaProfile

        Profile.SetBoolProperty(MediaProfile.BoolPropertyType.DisableAudio, False)
        Profile.SetBoolProperty(MediaProfile.BoolPropertyType.DisableVideo, False)
        Profile.SetStringProperty(MediaProfile.StringPropertyType.AudioMode, "music")
        Profile.SetStringProperty(MediaProfile.StringPropertyType.AudioResamplingQuality, "high")
        ' This preset, the cable preset and the LAN preset write a 0 by 0 profile output size with
        ' resize quality "high". The size held in this class reaches the job only through the
        ' resize prefilter.
        Profile.SetIntProperty(MediaProfile.IntPropertyType.OutputHeight, 0)
        Profile.SetIntProperty(MediaProfile.IntPropertyType.OutputWidth, 0)
        Profile.SetStringProperty(MediaProfile.StringPropertyType.ResizeQuality, "high")
        Profile.SetStringProperty(MediaProfile.StringPropertyType.VideoMode, "normal")


        ' The three references must match the audience Names built below.
        Profile.AddAudienceRef("384k DSL or Cable")
        Profile.AddAudienceRef("512k DSL or Cable")
        Profile.AddAudienceRef("768k DSL or Cable")

        mJob.Profile = Profile

        Audience = New Audience
        Audience.AvgBitrate = 350000
        Audience.MaxBitrate = 384000
        Audience.Name = "384k DSL or Cable"


        VideoStream = New VideoStream
        VideoStream.CodecName = CODEC_NAME
        VideoStream.PluginName = "rn-videocodec-realvideo"
        VideoStream.SetBoolProperty(VideoStream.BoolPropertyType.EnableLossProtection, False)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxFrameRate, 30)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxKeyFrameInterval, 10)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxStartUpLatency, 4)
        VideoStream.SetIntProperty(VideoStream.IntPropertyType.Quality, 77)
        VideoStream.SetStringProperty(VideoStream.StringPropertyType.EncodingType, "cbr")
        Audience.AddStream(VideoStream)

        AudioStream0 = New AudioStream
        AudioStream0.PluginName = "rn-audiocodec-realaudio"
        AudioStream0.CodecName = "cook"
        AudioStream0.CodecFlavor = "14"
        AudioStream0.StreamContext = New StreamContext(StreamContext.AudioModeType.Music, StreamContext.PresentationTypeType.AudioVideo)
        Audience.AddStream(AudioStream0)

        AudioStream1 = New AudioStream
        AudioStream1.PluginName = "rn-audiocodec-realaudio"
        AudioStream1.CodecName = "cook"
        AudioStream1.CodecFlavor = "24"
        AudioStream1.StreamContext = New StreamContext(StreamContext.AudioModeType.Voice, StreamContext.PresentationTypeType.AudioVideo)
        Audience.AddStream(AudioStream1)

        AudioStream2 = New AudioStream
        AudioStream2.PluginName = "rn-audiocodec-realaudio"
        AudioStream2.CodecName = "cook"
        AudioStream2.CodecFlavor = "25"
        AudioStream2.StreamContext = New StreamContext(StreamContext.AudioModeType.Music, StreamContext.PresentationTypeType.AudioOnly)
        Audience.AddStream(AudioStream2)

        AudioStream3 = New AudioStream
        AudioStream3.PluginName = "rn-audiocodec-realaudio"
        AudioStream3.CodecName = "cook"
        AudioStream3.CodecFlavor = "25"
        AudioStream3.StreamContext = New StreamContext(StreamContext.AudioModeType.Voice, StreamContext.PresentationTypeType.AudioOnly)
        Audience.AddStream(AudioStream3)

        mJob.AddAudience(Audience)


        '---
        '512k 
        Audience = New Audience
        Audience.AvgBitrate = 480000
        Audience.MaxBitrate = 512000
        Audience.Name = "512k DSL or Cable"


        VideoStream = New VideoStream
        VideoStream.CodecName = CODEC_NAME
        VideoStream.PluginName = "rn-videocodec-realvideo"
        VideoStream.SetBoolProperty(VideoStream.BoolPropertyType.EnableLossProtection, False)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxFrameRate, 30)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxKeyFrameInterval, 10)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxStartUpLatency, 4)
        VideoStream.SetIntProperty(VideoStream.IntPropertyType.Quality, 84)
        VideoStream.SetStringProperty(VideoStream.StringPropertyType.EncodingType, "cbr")
        Audience.AddStream(VideoStream)

        AudioStream0 = New AudioStream
        AudioStream0.PluginName = "rn-audiocodec-realaudio"
        AudioStream0.CodecName = "cook"
        AudioStream0.CodecFlavor = "14"
        AudioStream0.StreamContext = New StreamContext(StreamContext.AudioModeType.Music, StreamContext.PresentationTypeType.AudioVideo)
        Audience.AddStream(AudioStream0)

        AudioStream1 = New AudioStream
        AudioStream1.PluginName = "rn-audiocodec-realaudio"
        AudioStream1.CodecName = "cook"
        AudioStream1.CodecFlavor = "25"
        AudioStream1.StreamContext = New StreamContext(StreamContext.AudioModeType.Voice, StreamContext.PresentationTypeType.AudioVideo)
        Audience.AddStream(AudioStream1)

        AudioStream2 = New AudioStream
        AudioStream2.PluginName = "rn-audiocodec-realaudio"
        AudioStream2.CodecName = "cook"
        AudioStream2.CodecFlavor = "25"
        AudioStream2.StreamContext = New StreamContext(StreamContext.AudioModeType.Music, StreamContext.PresentationTypeType.AudioOnly)
        Audience.AddStream(AudioStream2)

        AudioStream3 = New AudioStream
        AudioStream3.PluginName = "rn-audiocodec-realaudio"
        AudioStream3.CodecName = "cook"
        AudioStream3.CodecFlavor = "25"
        AudioStream3.StreamContext = New StreamContext(StreamContext.AudioModeType.Voice, StreamContext.PresentationTypeType.AudioOnly)
        Audience.AddStream(AudioStream3)

        mJob.AddAudience(Audience)


        '---
        '768k 
        Audience = New Audience
        Audience.AvgBitrate = 700000
        Audience.MaxBitrate = 768000
        Audience.Name = "768k DSL or Cable"


        VideoStream = New VideoStream
        VideoStream.CodecName = CODEC_NAME
        VideoStream.PluginName = "rn-videocodec-realvideo"
        VideoStream.SetBoolProperty(VideoStream.BoolPropertyType.EnableLossProtection, False)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxFrameRate, 30)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxKeyFrameInterval, 10)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxStartUpLatency, 4)
        VideoStream.SetIntProperty(VideoStream.IntPropertyType.Quality, 88)
        VideoStream.SetStringProperty(VideoStream.StringPropertyType.EncodingType, "cbr")
        Audience.AddStream(VideoStream)

        AudioStream0 = New AudioStream
        AudioStream0.PluginName = "rn-audiocodec-realaudio"
        AudioStream0.CodecName = "cook"
        AudioStream0.CodecFlavor = "14"
        AudioStream0.StreamContext = New StreamContext(StreamContext.AudioModeType.Music, StreamContext.PresentationTypeType.AudioVideo)
        Audience.AddStream(AudioStream0)

        AudioStream1 = New AudioStream
        AudioStream1.PluginName = "rn-audiocodec-realaudio"
        AudioStream1.CodecName = "cook"
        AudioStream1.CodecFlavor = "25"
        AudioStream1.StreamContext = New StreamContext(StreamContext.AudioModeType.Voice, StreamContext.PresentationTypeType.AudioVideo)
        Audience.AddStream(AudioStream1)

        AudioStream2 = New AudioStream
        AudioStream2.PluginName = "rn-audiocodec-realaudio"
        AudioStream2.CodecName = "cook"
        AudioStream2.CodecFlavor = "25"
        AudioStream2.StreamContext = New StreamContext(StreamContext.AudioModeType.Music, StreamContext.PresentationTypeType.AudioOnly)
        Audience.AddStream(AudioStream2)

        AudioStream3 = New AudioStream
        AudioStream3.PluginName = "rn-audiocodec-realaudio"
        AudioStream3.CodecName = "cook"
        AudioStream3.CodecFlavor = "25"
        AudioStream3.StreamContext = New StreamContext(StreamContext.AudioModeType.Voice, StreamContext.PresentationTypeType.AudioOnly)
        Audience.AddStream(AudioStream3)

        mJob.AddAudience(Audience)

    End Sub

    ''' <summary>
    ''' Builds three audiences: "150k LAN" (150000/180000, 25 fps, quality 60), "256k DSL or Cable"
    ''' (225000/256000, 25 fps, quality 70) and "384k DSL or Cable" (384000 for both average and
    ''' maximum, 30 fps). The first two use the "atrc" codec for music in audio-only presentation.
    ''' The extension is ".rm".
    ''' </summary>
    Private Sub SetCable128_512KbpsAudience()
        mFileExtension = ".rm"

        Dim Profile As MediaProfile
        Dim Audience As Audience
        Dim VideoStream As VideoStream
        Dim AudioStream0 As AudioStream
        Dim AudioStream1 As AudioStream
        Dim AudioStream2 As AudioStream
        Dim AudioStream3 As AudioStream

        Profile = New MediaProfile

        Profile.SetBoolProperty(MediaProfile.BoolPropertyType.DisableAudio, False)
        Profile.SetBoolProperty(MediaProfile.BoolPropertyType.DisableVideo, False)
        Profile.SetStringProperty(MediaProfile.StringPropertyType.AudioMode, "music")
        Profile.SetStringProperty(MediaProfile.StringPropertyType.AudioResamplingQuality, "high")
        Profile.SetIntProperty(MediaProfile.IntPropertyType.OutputHeight, 0)
        Profile.SetIntProperty(MediaProfile.IntPropertyType.OutputWidth, 0)
        Profile.SetStringProperty(MediaProfile.StringPropertyType.ResizeQuality, "high")
        Profile.SetStringProperty(MediaProfile.StringPropertyType.VideoMode, "normal")


        ' These names must equal the Names of the audiences added below.
        Profile.AddAudienceRef("150k LAN")
        Profile.AddAudienceRef("256k DSL or Cable")
        Profile.AddAudienceRef("384k DSL or Cable")
        mJob.Profile = Profile

        '---
        '150k
        Audience = New Audience
        Audience.AvgBitrate = 150000
        Audience.MaxBitrate = 180000
        Audience.Name = "150k LAN"


        VideoStream = New VideoStream
        VideoStream.CodecName = CODEC_NAME
        VideoStream.PluginName = "rn-videocodec-realvideo"
        VideoStream.SetBoolProperty(VideoStream.BoolPropertyType.EnableLossProtection, False)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxFrameRate, 25)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxKeyFrameInterval, 5)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxStartUpLatency, 4)
        VideoStream.SetIntProperty(VideoStream.IntPropertyType.Quality, 60)
        VideoStream.SetStringProperty(VideoStream.StringPropertyType.EncodingType, "cbr")
        Audience.AddStream(VideoStream)

        AudioStream0 = New AudioStream
        AudioStream0.PluginName = "rn-audiocodec-realaudio"
        AudioStream0.CodecName = "cook"
        AudioStream0.CodecFlavor = "23"
        AudioStream0.StreamContext = New StreamContext(StreamContext.AudioModeType.Music, StreamContext.PresentationTypeType.AudioVideo)
        Audience.AddStream(AudioStream0)

        AudioStream1 = New AudioStream
        AudioStream1.PluginName = "rn-audiocodec-realaudio"
        AudioStream1.CodecName = "cook"
        AudioStream1.CodecFlavor = "7"
        AudioStream1.StreamContext = New StreamContext(StreamContext.AudioModeType.Voice, StreamContext.PresentationTypeType.AudioVideo)
        Audience.AddStream(AudioStream1)

        AudioStream2 = New AudioStream
        AudioStream2.PluginName = "rn-audiocodec-realaudio"
        AudioStream2.CodecName = "atrc"
        AudioStream2.CodecFlavor = "3"
        AudioStream2.StreamContext = New StreamContext(StreamContext.AudioModeType.Music, StreamContext.PresentationTypeType.AudioOnly)
        Audience.AddStream(AudioStream2)

        AudioStream3 = New AudioStream
        AudioStream3.PluginName = "rn-audiocodec-realaudio"
        AudioStream3.CodecName = "cook"
        AudioStream3.CodecFlavor = "14"
        AudioStream3.StreamContext = New StreamContext(StreamContext.AudioModeType.Voice, StreamContext.PresentationTypeType.AudioOnly)
        Audience.AddStream(AudioStream3)

        mJob.AddAudience(Audience)
        

        '---
        '256k 
        Audience = New Audience
        Audience.AvgBitrate = 225000
        Audience.MaxBitrate = 256000
        Audience.Name = "256k DSL or Cable"


        VideoStream = New VideoStream
        VideoStream.CodecName = CODEC_NAME
        VideoStream.PluginName = "rn-videocodec-realvideo"
        VideoStream.SetBoolProperty(VideoStream.BoolPropertyType.EnableLossProtection, False)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxFrameRate, 25)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxKeyFrameInterval, 5)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxStartUpLatency, 4)
        VideoStream.SetIntProperty(VideoStream.IntPropertyType.Quality, 70)
        VideoStream.SetStringProperty(VideoStream.StringPropertyType.EncodingType, "cbr")
        Audience.AddStream(VideoStream)

        AudioStream0 = New AudioStream
        AudioStream0.PluginName = "rn-audiocodec-realaudio"
        AudioStream0.CodecName = "cook"
        AudioStream0.CodecFlavor = "23"
        AudioStream0.StreamContext = New StreamContext(StreamContext.AudioModeType.Music, StreamContext.PresentationTypeType.AudioVideo)
        Audience.AddStream(AudioStream0)

        AudioStream1 = New AudioStream
        AudioStream1.PluginName = "rn-audiocodec-realaudio"
        AudioStream1.CodecName = "cook"
        AudioStream1.CodecFlavor = "7"
        AudioStream1.StreamContext = New StreamContext(StreamContext.AudioModeType.Voice, StreamContext.PresentationTypeType.AudioVideo)
        Audience.AddStream(AudioStream1)

        AudioStream2 = New AudioStream
        AudioStream2.PluginName = "rn-audiocodec-realaudio"
        AudioStream2.CodecName = "atrc"
        AudioStream2.CodecFlavor = "4"
        AudioStream2.StreamContext = New StreamContext(StreamContext.AudioModeType.Music, StreamContext.PresentationTypeType.AudioOnly)
        Audience.AddStream(AudioStream2)

        AudioStream3 = New AudioStream
        AudioStream3.PluginName = "rn-audiocodec-realaudio"
        AudioStream3.CodecName = "cook"
        AudioStream3.CodecFlavor = "14"
        AudioStream3.StreamContext = New StreamContext(StreamContext.AudioModeType.Voice, StreamContext.PresentationTypeType.AudioOnly)
        Audience.AddStream(AudioStream3)
        mJob.AddAudience(Audience)

        '---
        '384k 
        Audience = New Audience
        ' Average and maximum are both 384000 here, while the ADSL preset's audience with the same
        ' name averages 350000. The two presets build separate audience objects that share a name.
        Audience.AvgBitrate = 384000
        Audience.MaxBitrate = 384000
        Audience.Name = "384k DSL or Cable"


        VideoStream = New VideoStream
        VideoStream.CodecName = CODEC_NAME
        VideoStream.PluginName = "rn-videocodec-realvideo"
        VideoStream.SetBoolProperty(VideoStream.BoolPropertyType.EnableLossProtection, False)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxFrameRate, 30)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxKeyFrameInterval, 10)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxStartUpLatency, 4)
        VideoStream.SetIntProperty(VideoStream.IntPropertyType.Quality, 77)
        VideoStream.SetStringProperty(VideoStream.StringPropertyType.EncodingType, "cbr")
        Audience.AddStream(VideoStream)

        AudioStream0 = New AudioStream
        AudioStream0.PluginName = "rn-audiocodec-realaudio"
        AudioStream0.CodecName = "cook"
        AudioStream0.CodecFlavor = "24"
        AudioStream0.StreamContext = New StreamContext(StreamContext.AudioModeType.Music, StreamContext.PresentationTypeType.AudioVideo)
        Audience.AddStream(AudioStream0)

        AudioStream1 = New AudioStream
        AudioStream1.PluginName = "rn-audiocodec-realaudio"
        AudioStream1.CodecName = "cook"
        AudioStream1.CodecFlavor = "25"
        AudioStream1.StreamContext = New StreamContext(StreamContext.AudioModeType.Voice, StreamContext.PresentationTypeType.AudioVideo)
        Audience.AddStream(AudioStream1)

        AudioStream2 = New AudioStream
        AudioStream2.PluginName = "rn-audiocodec-realaudio"
        AudioStream2.CodecName = "cook"
        AudioStream2.CodecFlavor = "25"
        AudioStream2.StreamContext = New StreamContext(StreamContext.AudioModeType.Music, StreamContext.PresentationTypeType.AudioOnly)
        Audience.AddStream(AudioStream2)

        AudioStream3 = New AudioStream
        AudioStream3.PluginName = "rn-audiocodec-realaudio"
        AudioStream3.CodecName = "cook"
        AudioStream3.CodecFlavor = "25"
        AudioStream3.StreamContext = New StreamContext(StreamContext.AudioModeType.Voice, StreamContext.PresentationTypeType.AudioOnly)
        Audience.AddStream(AudioStream3)

        mJob.AddAudience(Audience)


    End Sub
    ''' <summary>
    ''' LAN preset: a single audience named "256k DSL or Cable" (250000/256000, 25 fps, quality 70),
    ''' using "atrc" for both audio-only streams. The extension is ".rm".
    ''' </summary>
    Private Sub SetIntranetLAN150KbpsAudience()
        mFileExtension = ".rm"
        Dim Profile As MediaProfile
        Dim Audience As Audience
        Dim VideoStream As VideoStream
        Dim AudioStream0 As AudioStream
        Dim AudioStream1 As AudioStream
        Dim AudioStream2 As AudioStream
        Dim AudioStream3 As AudioStream


        Profile = New MediaProfile

        Profile.SetBoolProperty(MediaProfile.BoolPropertyType.DisableAudio, False)
        Profile.SetBoolProperty(MediaProfile.BoolPropertyType.DisableVideo, False)
        Profile.SetStringProperty(MediaProfile.StringPropertyType.AudioMode, "music")
        Profile.SetStringProperty(MediaProfile.StringPropertyType.AudioResamplingQuality, "high")
        Profile.SetIntProperty(MediaProfile.IntPropertyType.OutputHeight, 0)
        Profile.SetIntProperty(MediaProfile.IntPropertyType.OutputWidth, 0)
        Profile.SetStringProperty(MediaProfile.StringPropertyType.ResizeQuality, "high")
        Profile.SetStringProperty(MediaProfile.StringPropertyType.VideoMode, "normal")

        ' Must match the Name of the single audience added below.
        Profile.AddAudienceRef("256k DSL or Cable")
        mJob.Profile = Profile


        Audience = New Audience
        Audience.AvgBitrate = 250000
        Audience.MaxBitrate = 256000
        Audience.Name = "256k DSL or Cable"


        VideoStream = New VideoStream
        VideoStream.CodecName = CODEC_NAME
        VideoStream.PluginName = "rn-videocodec-realvideo"
        VideoStream.SetBoolProperty(VideoStream.BoolPropertyType.EnableLossProtection, False)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxFrameRate, 25)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxKeyFrameInterval, 10)
        VideoStream.SetDoubleProperty(VideoStream.DoublePropertyType.MaxStartUpLatency, 4)
        VideoStream.SetIntProperty(VideoStream.IntPropertyType.Quality, 70)
        VideoStream.SetStringProperty(VideoStream.StringPropertyType.EncodingType, "cbr")
        Audience.AddStream(VideoStream)

        AudioStream0 = New AudioStream
        AudioStream0.PluginName = "rn-audiocodec-realaudio"
        AudioStream0.CodecName = "cook"
        AudioStream0.CodecFlavor = "23"
        AudioStream0.StreamContext = New StreamContext(StreamContext.AudioModeType.Music, StreamContext.PresentationTypeType.AudioVideo)
        Audience.AddStream(AudioStream0)


        AudioStream1 = New AudioStream
        AudioStream1.PluginName = "rn-audiocodec-realaudio"
        AudioStream1.CodecName = "cook"
        AudioStream1.CodecFlavor = "14"
        AudioStream1.StreamContext = New StreamContext(StreamContext.AudioModeType.Voice, StreamContext.PresentationTypeType.AudioVideo)
        Audience.AddStream(AudioStream1)


        AudioStream2 = New AudioStream
        AudioStream2.PluginName = "rn-audiocodec-realaudio"
        AudioStream2.CodecName = "atrc"
        AudioStream2.CodecFlavor = "9"
        AudioStream2.StreamContext = New StreamContext(StreamContext.AudioModeType.Music, StreamContext.PresentationTypeType.AudioOnly)
        Audience.AddStream(AudioStream2)

        AudioStream3 = New AudioStream
        AudioStream3.PluginName = "rn-audiocodec-realaudio"
        AudioStream3.CodecName = "atrc"
        AudioStream3.CodecFlavor = "8"
        AudioStream3.StreamContext = New StreamContext(StreamContext.AudioModeType.Voice, StreamContext.PresentationTypeType.AudioOnly)
        Audience.AddStream(AudioStream3)

        mJob.AddAudience(Audience)

    End Sub
    Public Sub ToXml(ByVal w As XmlWriter)
        ' Only mJob is written. The preset, size and aspect flag held in this class are not passed
        ' to the writer.
        mJob.ToXML(w)
    End Sub


    ''' <summary>
    ''' Reverse of getAudienceTypeTextValue: the text is compared with each TypeTextValue entry.
    ''' Unknown text yields AudienceType -1, which SelectAudience treats as no preset. _FAST_PREVIEW
    ''' has no text and is never returned.
    ''' </summary>
    Protected Friend Function getAudienceType(ByVal value As String) As AudienceType
        Select Case value
            Case TypeTextValue(AudienceType._MODEM56)
                Return AudienceType._MODEM56
            Case TypeTextValue(AudienceType._CABLE128)
                Return (AudienceType._CABLE128)
            Case TypeTextValue(AudienceType._LAN150)
                Return (AudienceType._LAN150)
            Case TypeTextValue(AudienceType._ADSL1024)
                Return (AudienceType._ADSL1024)
            Case TypeTextValue(AudienceType._WEBSERVER350)
                Return (AudienceType._WEBSERVER350)
            Case Else
                Return CType((-1), AudienceType)
        End Select
    End Function

    ''' <summary>
    ''' Writes the job as a nested "mJob" element, followed by four flat properties that Load reads
    ''' back by the same names. mIsResizePrefilterOn and mFileExtension are not written; Load
    ''' derives them.
    ''' </summary>
    Public Sub Save(ByVal manager As WebTvProducerFileIOManager.FileIOWriter) Implements WebTvFileIO.ISave.Save

        manager.WriteStart("mJob", "", "")
        mJob.Save(manager)
        manager.WriteEnd()

        ' CStr of a Boolean gives "True" or "False", which CBool reads back in Load.
        manager.Write("mMaintainAspectRatio", CStr(mMaintainAspectRatio))
        manager.Write("mOutputWidth", CStr(mOutputWidth))
        manager.Write("mOutputHeight", CStr(mOutputHeight))
        ' CStr of an enum gives its number, for example "3" for _ADSL1024, which Load parses with
        ' CInt. The numeric values of AudienceType are therefore the saved format.
        manager.Write("mAudience", CStr(mAudience))

    End Sub

    Public Sub Load(ByVal manager As WebTvProducerFileIOManager.FileIOReader) Implements WebTvFileIO.ILoad.Load

        ' The job is loaded first, inside its own element, and the reader steps back to the parent
        ' before the flat properties are read.
        manager.SetReadElement("mJob")
        mJob.Load(manager)
        manager.SetReadParentElement()

        mAudience = CType(CInt(manager.ReadProperty("mAudience")), AudienceType)
        ' Assigning through the property deletes the audiences that mJob.Load restored. It
        ' rebuilds them, along with the profile and mFileExtension, from the builders in this
        ' class, so the current preset definitions replace the saved ones.
        Audience = mAudience
        mMaintainAspectRatio = CBool(manager.ReadProperty("mMaintainAspectRatio"))
        ' Restored into the fields only; the values are not snapped again. The resize prefilter
        ' comes back with the input, and the flag follows it so that publishing puts it last.
        mOutputWidth = CInt(manager.ReadProperty("mOutputWidth"))
        mOutputHeight = CInt(manager.ReadProperty("mOutputHeight"))
        mIsResizePrefilterOn = Not IsNothing(mJob.Input) AndAlso Not IsNothing(mJob.Input.GetPrefilter(VideoResizePrefilter.defaultName))

    End Sub
End Class
End Namespace
