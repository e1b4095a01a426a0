''' <summary>
''' The About box: the program's name and version, as the assembly gives them.
''' </summary>
Partial Public Class About

    Sub New()
        Call MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Inside namespace raltadex, Application is raltadex.Application, so the Forms one is named
        ' in full.
        NameLabel.Text = System.Windows.Forms.Application.ProductName
        VersionLabel.Text = "Version " & System.Windows.Forms.Application.ProductVersion

    End Sub
End Class
