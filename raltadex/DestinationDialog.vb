' Lets the user edit the web server and broadcast destination settings held by the shared
' ApplicationProxy instance. As an Observer, UpdateItem reacts to PublicationServerSettings
' notifications by enabling the two groups of text boxes from state flags and, when Menu1's
' SettingsEnabled flag is set, copying the stored host, port, login, password, directory and URL
' into them. The save button checks the ports, writes the values back through the proxy and
' closes. The broadcast check box stores the web settings and the broadcast flag at once, and the
' other button closes without storing anything.
#Region "Imports"

Imports raltadex.Application

#End Region

''' <summary>
''' Keeps no copy of the settings; every value is read from or written to
''' ApplicationProxy.GetInstance().
''' </summary>
Public Class DestinationDialog
	Inherits System.Windows.Forms.Form
	Implements Application.Observer

#Region " Constructors "

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

#End Region

#Region "Update"
  Public Sub UpdateItem(ByVal T As Raltadex.Application.ApplicationState.ItemType) Implements Raltadex.Application.Observer.UpdateItem
    '************************************************************
    'Purpose:  Update this instance to reflect the passed in state.
    'Inputs:   T As ApplicationState.ItemType - The item to be update.
    '          This sub acts based on different possible items.
    'Outputs:  none
    'Assumptions:
    'Effects:  none
    'Notes:    none.
    '************************************************************

    Dim App As Raltadex.Application.ApplicationProxy = Raltadex.Application.ApplicationProxy.GetInstance()

    ' Only PublicationServerSettings is handled; any other item type leaves the form unchanged.
    Select Case T

    Case Raltadex.Application.ApplicationState.ItemType.PublicationServerSettings
      'This group is not relevant if one is using a ftp client.
      DestinationWebTextBox1.Enabled = App.ApplicationState.GetProperty( _
      		Raltadex.Application.ApplicationState.ItemType.PublicationServerSettings, "WebServerSettingsEnabled")
      DestinationWebTextBox2.Enabled = App.ApplicationState.GetProperty( _
      		Raltadex.Application.ApplicationState.ItemType.PublicationServerSettings, "WebServerSettingsEnabled")
      DestinationWebTextBox3.Enabled = App.ApplicationState.GetProperty( _
      		Raltadex.Application.ApplicationState.ItemType.PublicationServerSettings, "WebServerSettingsEnabled")
      DestinationWebTextBox4.Enabled = App.ApplicationState.GetProperty( _
      		Raltadex.Application.ApplicationState.ItemType.PublicationServerSettings, "WebServerSettingsEnabled")
      DestinationWebTextBox5.Enabled = App.ApplicationState.GetProperty( _
      		Raltadex.Application.ApplicationState.ItemType.PublicationServerSettings, "WebServerSettingsEnabled")
      DestinationWebTextBox6.Enabled = App.ApplicationState.GetProperty( _
      		Raltadex.Application.ApplicationState.ItemType.PublicationServerSettings, "WebServerSettingsEnabled")

      ' The broadcast group reads a separate flag, so each group can be enabled or disabled
      ' independently of the other.
      DestinationBroadcastTextBox1.Enabled = App.ApplicationState.GetProperty( _
      		Raltadex.Application.ApplicationState.ItemType.PublicationServerSettings, "BroadCastSettingsEnabled")
      DestinationBroadcastTextBox2.Enabled = App.ApplicationState.GetProperty( _
      		Raltadex.Application.ApplicationState.ItemType.PublicationServerSettings, "BroadCastSettingsEnabled")
      DestinationBroadcastTextBox3.Enabled = App.ApplicationState.GetProperty( _
      		Raltadex.Application.ApplicationState.ItemType.PublicationServerSettings, "BroadCastSettingsEnabled")
      DestinationBroadcastTextBox4.Enabled = App.ApplicationState.GetProperty( _
      		Raltadex.Application.ApplicationState.ItemType.PublicationServerSettings, "BroadCastSettingsEnabled")
      DestinationBroadcastTextBox5.Enabled = App.ApplicationState.GetProperty( _
      		Raltadex.Application.ApplicationState.ItemType.PublicationServerSettings, "BroadCastSettingsEnabled")
      DestinationBroadcastTextBox6.Enabled = App.ApplicationState.GetProperty( _
      		Raltadex.Application.ApplicationState.ItemType.PublicationServerSettings, "BroadCastSettingsEnabled")

	  ' The enabled states above are applied even when this check fails, so boxes may become
	  ' editable while still showing their earlier text.
	  If (App.ApplicationState.GetProperty(Raltadex.Application.ApplicationState.ItemType.Menu1, "SettingsEnabled")) Then
       	'Only update the display with loaded settings if a macro has been loaded.
		DestinationWebTextBox1.Text = App.WebServerHost
		' Ports are stored as numbers and shown as text; the save handlers turn them back with
		' CInt after an IsNumeric check.
		DestinationWebTextBox2.Text = CStr(App.WebServerPort)
		DestinationWebTextBox3.Text = App.WebServerLogin
		DestinationWebTextBox4.Text = App.WebServerPassword
		DestinationWebTextBox5.Text = App.WebServerRemoteDirectory
		DestinationWebTextBox6.Text = App.WebServerPresentationURL
		' Because the check box handler below is wired to Click rather than CheckedChanged,
		' setting Checked here does not write anything back to the proxy.
		DestinationCheckBox1.Checked = App.BroadcastEnabled
		DestinationBroadcastTextBox1.Text = App.BroadcastHost
		DestinationBroadcastTextBox2.Text = CStr(App.BroadcastPort)
		DestinationBroadcastTextBox3.Text = App.BroadcastLogin
		DestinationBroadcastTextBox4.Text = App.BroadcastPassword
		DestinationBroadcastTextBox5.Text = App.BroadcastRemoteDirectory
		DestinationBroadcastTextBox6.Text = App.BroadcastURL
      End If

      End Select
  End Sub

#End Region

	''' <summary>
	''' Closes without storing the text boxes, though a broadcast check box click may already have
	''' stored the web settings and the flag.
	''' </summary>
	Private Sub DestinationButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DestinationButton1.Click

	  Me.Close()
	End Sub

	Private Sub DestinationButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DestinationButton2.Click
      ' An empty or non-numeric port is refused with a message, so nothing is stored and the
      ' dialog stays open.
      If Not IsNumeric(DestinationWebTextBox2.Text) Or (DestinationCheckBox1.Checked And Not IsNumeric(DestinationBroadcastTextBox2.Text)) Then
        ' The message text comes from the addEventFieldMissingError.Text key in the application
        ' configuration.
        MsgBox(New System.Configuration.AppSettingsReader().GetValue("addEventFieldMissingError.Text", GetType(System.String)))
        Exit Sub
      End If
      ' Hosts pass through FtpTransfer.GetCorrectHost before they are stored. Example: web port
      ' "8080" with broadcast unchecked and broadcast port "abc" passes the check above, stores
      ' web port 8080 and skips the broadcast values.
      Raltadex.Application.ApplicationProxy.GetInstance().SetWebServerSettings(Raltadex.Strategies.FtpTransfer.GetCorrectHost(DestinationWebTextBox1.Text), CInt(DestinationWebTextBox2.Text), DestinationWebTextBox3.Text, _
            DestinationWebTextBox4.Text, DestinationWebTextBox5.Text, DestinationWebTextBox6.Text)
      'Handles the set if broadcast is on.
      If (DestinationCheckBox1.Checked = True) Then
        ' While the box is unchecked, the proxy keeps whatever broadcast values it held before.
        Raltadex.Application.ApplicationProxy.GetInstance().SetBroadcastServerSettings(Raltadex.Strategies.FtpTransfer.GetCorrectHost(DestinationBroadcastTextBox1.Text), CInt(DestinationBroadcastTextBox2.Text), DestinationBroadcastTextBox3.Text, _
              DestinationBroadcastTextBox4.Text, DestinationBroadcastTextBox5.Text, DestinationBroadcastTextBox6.Text)
      End If

      Me.Close()
  End Sub

	''' <summary>
	''' A user click toggles the box before this runs, so Checked already holds the new value.
	''' </summary>
	Private Sub DestinationCheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DestinationCheckBox1.Click

		' Web settings are stored before the broadcast flag. An empty or non-numeric web port is
		' refused with a message; the box then shows the stored flag again.
		If Not IsNumeric(DestinationWebTextBox2.Text) Then
			MsgBox(New System.Configuration.AppSettingsReader().GetValue("addEventFieldMissingError.Text", GetType(System.String)))
			' Reloading the stored flag undoes the user's toggle, so the box matches what the
			' proxy holds.
			DestinationCheckBox1.Checked = Raltadex.Application.ApplicationProxy.GetInstance().BroadcastEnabled
			Exit Sub
		End If
		raltadex.Application.ApplicationProxy.GetInstance().SetWebServerSettings(raltadex.Strategies.FtpTransfer.GetCorrectHost(DestinationWebTextBox1.Text), CInt(DestinationWebTextBox2.Text), DestinationWebTextBox3.Text, _
                    DestinationWebTextBox4.Text, DestinationWebTextBox5.Text, DestinationWebTextBox6.Text)
		' The flag changes only after the web settings are stored; broadcast host, port and the
		' other broadcast fields are stored only by the save button.
		Raltadex.Application.ApplicationProxy.GetInstance().BroadcastEnabled = (DestinationCheckBox1.Checked)
	End Sub
End Class
