Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents AxProducerCtrl1 As AxHelixProducerLib.AxHelixProducer
    Friend WithEvents AxHelixProducer1 As AxHelixProducerLib.AxHelixProducer
    Friend WithEvents AxProducerCtrl2 As AxHelixProducerLib.AxHelixProducer
    Friend WithEvents AxHelixProducer2 As AxHelixProducerLib.AxHelixProducer
    Friend WithEvents AxProducerCtrl3 As AxHelixProducerLib.AxHelixProducer
    Friend WithEvents AxHelixProducer3 As AxHelixProducerLib.AxHelixProducer
    Friend WithEvents AxHelixProducer4 As AxHelixProducerLib.AxHelixProducer
    Friend WithEvents AxHelixProducer5 As AxHelixProducerLib.AxHelixProducer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.AxHelixProducer5 = New AxHelixProducerLib.AxHelixProducer
        CType(Me.AxHelixProducer5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AxHelixProducer5
        '
        Me.AxHelixProducer5.Enabled = True
        Me.AxHelixProducer5.Location = New System.Drawing.Point(16, 24)
        Me.AxHelixProducer5.Name = "AxHelixProducer5"
        Me.AxHelixProducer5.OcxState = CType(resources.GetObject("AxHelixProducer5.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxHelixProducer5.Size = New System.Drawing.Size(232, 240)
        Me.AxHelixProducer5.TabIndex = 1
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(304, 285)
        Me.Controls.Add(Me.AxHelixProducer5)
        Me.Name = "Form1"
        Me.Text = "Form1"
        CType(Me.AxHelixProducer5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
