' A settings dialog for the caller's renaming options. The caller fills the public fields and
' shows the dialog. Load copies the fields into the controls and builds the preview label. OK
' copies the controls back into the fields and returns DialogResult.OK. Cancel returns
' DialogResult.Cancel and leaves every field as the caller set it.
Option Explicit On

Public Class dlgSettings
	'** Values set by calling form prior to calling dialog
	Public Digits As Integer
	''' <summary>
	''' Load only recognizes a space, an underscore or a dash; any other value leaves all three
	''' delimiter buttons as they were.
	''' </summary>
	Public Delimiter As String
	Public AddNumeric As Boolean
    Public Prefix As String
    Public PlaylistFile As String
    Public AddFullPath As Boolean

	Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
		' Save currently selected settings and close dialog
		Digits = IIf(radioDigits2.Checked, 2, 3)
		' If none of the three delimiter buttons is checked, Delimiter keeps the value the caller
		' passed in.
		If radioDelimSpace.Checked Then
			Delimiter = " "
		End If
		If radioDelimUnder.Checked Then
			Delimiter = "_"
		End If
		If radioDelimDash.Checked Then
			Delimiter = "-"
		End If
        AddNumeric = chkNumeric.Checked
        Prefix = txtPrefix.Text
        PlaylistFile = txtPlaylist.Text
        AddFullPath = chkFullPath.Checked

		' Set result and close
		Me.DialogResult = Windows.Forms.DialogResult.OK
		Me.Close()
	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		' Set result and close
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub

	Private Sub dlgSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Try
			' Set initial selections
			If Digits = 2 Then
				radioDigits2.Checked = True
			End If
			If Digits = 3 Then
				radioDigits3.Checked = True
			End If
			If Delimiter = " " Then
				radioDelimSpace.Checked = True
			End If
			If Delimiter = "_" Then
				radioDelimUnder.Checked = True
			End If
			If Delimiter = "-" Then
				radioDelimDash.Checked = True
			End If
			chkNumeric.Checked = AddNumeric
            txtPrefix.Text = Prefix
            txtPlaylist.Text = PlaylistFile
            chkFullPath.Checked = AddFullPath

			' Set example
			FillExample(sender, e)

			' Adjust controls for Large Fonts if enabled
			Dim iFontSize As Integer
			' Example: if iFontSize holds 120, the factor is 1.25, so a 10-point font shrinks to 8
			' points.
			If FontSizeLarge(iFontSize) Then
				Dim rFontFactor As Single = CSng(iFontSize / 96)

				For Each pControl As Control In Me.Controls
					If TypeOf pControl Is GroupBox Then
						For Each pInner As Control In pControl.Controls
							' Only fonts above 8.3 points are divided. Controls nested one level
							' inside a GroupBox are reached here; deeper nesting is not.
							If pInner.Font.Size > 8.3 Then
								pInner.Font = New Font(pInner.Font.FontFamily, pInner.Font.Size / rFontFactor, pInner.Font.Style, GraphicsUnit.Point)
							End If
						Next
					End If
					If pControl.Font.Size > 8.3 Then
						pControl.Font = New Font(pControl.Font.FontFamily, pControl.Font.Size / rFontFactor, pControl.Font.Style, GraphicsUnit.Point)
					End If
				Next
			End If
		Catch ex As Exception
			MsgBox("Error loading settings-dialog." & vbNewLine & _
				   "Error: " & ex.Message, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Error in Media File Renamer")
		End Try
	End Sub

	''' <summary>
	''' Runs on each change to the listed controls and once directly from Load. The playlist and
	''' full-path controls don't affect the preview. For example, numbering checked, two digits, a
	''' dash and the prefix "Track" give "Example: #01-Track&lt;filename&gt;".
	''' </summary>
	Private Sub FillExample(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNumeric.CheckedChanged, _
																	txtPrefix.TextChanged, _
																	radioDigits3.CheckedChanged, radioDigits2.CheckedChanged, _
																	radioDelimSpace.CheckedChanged, radioDelimUnder.CheckedChanged, radioDelimDash.CheckedChanged
		lblExample.Text = "Example: "
		lblExample.Text += IIf(chkNumeric.Checked, "#", "")
		lblExample.Text += IIf(radioDigits2.Checked, "01", "001")
		If radioDelimSpace.Checked Then
			lblExample.Text += " "
		End If
		If radioDelimUnder.Checked Then
			lblExample.Text += "_"
		End If
		If radioDelimDash.Checked Then
			lblExample.Text += "-"
		End If
		lblExample.Text += txtPrefix.Text & "<filename>"
	End Sub

	Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
		' Select playlist file
		Try
            ' The dialog starts in the playlist file's folder; with the box empty, in My Documents.
            sfdPlaylist.InitialDirectory = IIf(txtPlaylist.Text > "", IO.Path.GetDirectoryName(txtPlaylist.Text), My.Computer.FileSystem.SpecialDirectories.MyDocuments)
            sfdPlaylist.Filter = "Playlist files (*.m3u;*.txt)|*.m3u;*.txt|All files (*.*)|*.*"
			If sfdPlaylist.ShowDialog() = Windows.Forms.DialogResult.OK Then
				txtPlaylist.Text = sfdPlaylist.FileName
			End If
		Catch ex As Exception
			' Exceptions from the directory lookup or the save dialog end up here and only show a
			' message. txtPlaylist keeps its previous text.
			MsgBox("Error setting playlist-filename." & vbNewLine & _
				   "Error: " & ex.Message, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Error in Media File Renamer")
		End Try
	End Sub

End Class
