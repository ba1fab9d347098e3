' Shows the application's appSettings from the executable's config file in a form and lets the
' user edit them. On saving, it passes some values to the main form and may rebuild the
' fast-search index. Load copies each setting into a control. Update writes every control back,
' saves only the changed entries and refreshes the cached section. After saving, the fast-search
' checkbox, the folder browser and two fields decide whether the index is built.
' frmMain.NewFolderPathChosen is shared with the main form; it is set to True here and never
' cleared.
Imports System.Configuration

Public Class frmConfig

    ''' <summary>
    ''' Follows the checkbox through CheckedChanged, so the Checked assignments in Load can change
    ''' it, not only user clicks.
    ''' </summary>
    Dim UserenabledFastSearch As Boolean
    ''' <summary>
    ''' Set only when the main form reported fast search on at load; Update uses it to skip
    ''' rebuilding an index that should already exist.
    ''' </summary>
    Dim InitiallyFastSearchEnabled As Boolean

    Private Sub frmConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim fastSearchInfo As String = "Normal (slow) search finds a string by looking at content of each file. This is a slow process." & vbCrLf
        fastSearchInfo &= "Fast search uses an index in a database where it replicates text of each note - hence this a very fast operation" & vbCrLf
        fastSearchInfo &= "We recommend using fast search. It requires keeping index database up to date. This happens automatically once you enable this option." & vbCrLf
        fastSearchInfo &= "This feature works only for notes in primary notes folder." & vbCrLf
        fastSearchInfo &= "If notes are modified outside of Perpetual Notes, then index database will be out of sync and hence index has to be rebuilt."

        Try
            ' gFastSearchEnabled is an integer flag where 1 means on; the stored FastSearchEnabled
            ' setting read further down then decides the checkbox, but not this field.
            If frmMain.gFastSearchEnabled = 1 Then
                chkFastSearch.Checked = True
                InitiallyFastSearchEnabled = True
            Else
                chkFastSearch.Checked = False
            End If

            Dim configFile As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)

            txtFastSearch.Text = fastSearchInfo

            txtFolderPath.Text = configFile.AppSettings.Settings("FolderPathForNotes").Value
            txtExtnList.Text = configFile.AppSettings.Settings("ExtensionList").Value
            ' The file stores the interval in milliseconds while the control shows seconds:
            ' "30000" becomes 30, and Update multiplies by 1000 again.
            nudAutoSaveInterval.Value = (configFile.AppSettings.Settings("AutoSaveInterval").Value) / 1000

            nudWidth.Value = configFile.AppSettings.Settings("width").Value
            nudHeight.Value = configFile.AppSettings.Settings("height").Value

            txtRichTextFont.Text = configFile.AppSettings.Settings("font").Value
            txtPlainTextFont.Text = configFile.AppSettings.Settings("textfont").Value
            nudNoteFontSize.Value = configFile.AppSettings.Settings("fontsize").Value

            txtListFont.Text = configFile.AppSettings.Settings("ListFont").Value
            nudListFontSize.Value = configFile.AppSettings.Settings("ListFontSize").Value

            txtPrimaryDictionary.Text = configFile.AppSettings.Settings("PrimaryDictionary").Value
            txtUserDictionary.Text = configFile.AppSettings.Settings("UserDictionary").Value
            txtFavSym.Text = configFile.AppSettings.Settings("FavSymbol").Value

            txtTitleFont.Text = configFile.AppSettings.Settings("fontTitle").Value
            txtHeadingFont.Text = configFile.AppSettings.Settings("fontHeading").Value

            txtWebSearchURL.Text = configFile.AppSettings.Settings("WebSearchFormationText").Value

            ' Any stored value other than "1", including "0", leaves the box unchecked.
            If configFile.AppSettings.Settings("FastSearchEnabled").Value = "1" Then
                chkFastSearch.Checked = True
            Else
                chkFastSearch.Checked = False
            End If


        Catch ex As Exception
            ' A missing key or an unconvertible value lands here, so the controls after the
            ' failing line keep their designer values and only one generic message is shown.
            MessageBox.Show("Error Reading configuration.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        Dim fb As New FolderBrowserDialog
        fb.Description = "Please select directory or folder location for notes."
        If fb.ShowDialog = DialogResult.OK Then
            txtFolderPath.Text = fb.SelectedPath
            ' The flag lives on the main form, so it stays True after this dialog closes, even if
            ' the user then cancels or picks the same folder again.
            frmMain.NewFolderPathChosen = True
        End If
    End Sub

    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        Try
            Dim configFile As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)

            configFile.AppSettings.Settings("FolderPathForNotes").Value = txtFolderPath.Text
            ' The main form gets the new path before Save, so it keeps the new path even if saving
            ' throws below.
            frmMain.FolderPathForNotes = txtFolderPath.Text

            configFile.AppSettings.Settings("ExtensionList").Value = txtExtnList.Text
            configFile.AppSettings.Settings("AutoSaveInterval").Value = CStr(nudAutoSaveInterval.Value * 1000)


            ' The up-down controls give Decimal values, which convert implicitly to the string
            ' setting values here.
            configFile.AppSettings.Settings("width").Value = nudWidth.Value
            configFile.AppSettings.Settings("height").Value = nudHeight.Value

            configFile.AppSettings.Settings("font").Value = txtRichTextFont.Text
            configFile.AppSettings.Settings("textfont").Value = txtPlainTextFont.Text
            configFile.AppSettings.Settings("fontsize").Value = CStr(nudNoteFontSize.Value)

            configFile.AppSettings.Settings("ListFont").Value = txtListFont.Text
            configFile.AppSettings.Settings("ListFontSize").Value = CStr(nudListFontSize.Value)

            configFile.AppSettings.Settings("PrimaryDictionary").Value = txtPrimaryDictionary.Text
            configFile.AppSettings.Settings("UserDictionary").Value = txtUserDictionary.Text
            configFile.AppSettings.Settings("FavSymbol").Value = txtFavSym.Text

            configFile.AppSettings.Settings("fontTitle").Value = txtTitleFont.Text
            configFile.AppSettings.Settings("fontHeading").Value = txtHeadingFont.Text

            configFile.AppSettings.Settings("WebSearchFormationText").Value = txtWebSearchURL.Text

            Dim FastSearchUpdateVal As Integer
            If chkFastSearch.Checked Then
                FastSearchUpdateVal = 1
            Else
                FastSearchUpdateVal = 0
            End If
            ' Written as "1" or "0", the same text Load compares against.
            configFile.AppSettings.Settings("FastSearchEnabled").Value = CStr(FastSearchUpdateVal)

            ' Modified mode writes only the entries whose values changed.
            configFile.Save(ConfigurationSaveMode.Modified)
            ' Makes later ConfigurationManager.AppSettings reads load the saved file instead of
            ' the cached copy.
            ConfigurationManager.RefreshSection("appSettings")

            'When fast search is checked (enabled by user), index is created.
            If UserenabledFastSearch Or frmMain.NewFolderPathChosen And chkFastSearch.Checked Then
                ' Fast search on from the start and no new folder means the index should already
                ' exist, so the dialog just closes without rebuilding.
                If InitiallyFastSearchEnabled And Not frmMain.NewFolderPathChosen Then
                    Me.Close() 'Close config form and get back to main screen.
                Else
                    MessageBox.Show("The search index will now be built.", "Build search index", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' The index goes into the database path held by the main form and is built
                    ' before the restart prompt.
                    frmMain.BuildNotesIndex(frmMain.DBfilepath)
                    MessageBox.Show("Please restart application.", "App restart required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' The main form closes (and saves) once this dialog has ended; under a modal dialog it ignores Close.
                    frmMain.BeginInvoke(New MethodInvoker(AddressOf frmMain.Close))
                End If
            End If
            Me.Close()
        Catch ex As Exception
            MessageBox.Show("Error updating configuration.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs both for user clicks and for the Checked assignments in Load, whenever the state
    ''' actually changes.
    ''' </summary>
    Private Sub chkFastSearch_CheckedChanged(sender As Object, e As EventArgs) Handles chkFastSearch.CheckedChanged
        If chkFastSearch.CheckState = CheckState.Checked Then
            UserenabledFastSearch = True
        Else
            UserenabledFastSearch = False
        End If
    End Sub
End Class
