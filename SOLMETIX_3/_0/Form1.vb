' A test window for a fingerprint engine: button handlers drive one engine object for sensor
' signals, language files, encryption, the one-to-one threshold and capture, and keep registered
' templates in the users table of a Jet database. Database matching runs from a capture, taken
' from the sensor or an image file, into Verify, which walks the rows of the current policy.
' Registration runs into Register, which inserts one row per template. The form-level string
' g_sFPVer holds the engine version and is both the filter and the stored policy value, so rows
' saved under one version are only matched while that version is selected. A second path loads
' those rows into an engine buffer held by FHandle, identifies against it, adds or removes single
' entries, and frees it when the form closes.
Imports System.Data.OleDb

Namespace SOLMETIX_3._0
''' <summary>
''' Main window of the test tool. Every sensor, matching and buffer call goes through the single
''' engine object below, and the match data lives in SolmetixDemo.mdb.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' The one engine object for the whole form. Its version setting stays between calls, which is
    ''' why most capture handlers set the version again from the radio buttons before they use it.
    ''' </summary>
    Private axSolmetixMain1 As New Solmetix.SolmetixMain

    Private g_sFgr1 As String
    Private g_sFgr2 As String
    ''' <summary>
    ''' Engine version as text, "9" or "10". It is kept in step with the radio buttons and used as
    ''' the policy value whenever rows are read or inserted.
    ''' </summary>
    Private g_sFPVer As String

    ''' <summary>
    ''' Handle of the engine buffer. It stays 0 until the first load into the buffer and is then
    ''' used by the identify, add, remove and close handlers.
    ''' </summary>
    Dim FHandle As Integer
    ''' <summary>
    ''' Loads the icon from solmetix.ico in the startup folder, fills the language list and starts
    ''' the engine on version 9.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.Icon = New System.Drawing.Icon(Application.StartupPath & "\" & "solmetix.ico")
        ' Items must match the Case strings in btnSetLanguage_Click exactly, so a new language
        ' needs both an item here and a Case there.
        cboSetLanguage.Items.AddRange(New Object() {"ENGLISH", "CHINESE SIMPLIFIED", "CHINESE TRADITIONAL", "MALAY", "SPANISH", "ARABIC"})
        ' Both the form state and the engine start on version 9, so the policy filter and the
        ' engine agree before any radio button is touched.
        g_sFPVer = "9"
        axSolmetixMain1.SetFPEngineVersion(9)
    End Sub

    Private Sub btnSetLanguage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetLanguage.Click
        Dim ret As Boolean
        ' Each item maps to one language file name passed to the engine, and the engine's Boolean
        ' result decides between OK and Failed. Text that matches none of the six cases shows no
        ' message at all.
        Select Case cboSetLanguage.Text
            Case "ENGLISH"
                ret = axSolmetixMain1.SetLanguageFile("Solmetix.en")


                If ret = True Then
                    MessageBox.Show("OK")
                Else
                    MessageBox.Show("Failed")
                End If

            Case "CHINESE SIMPLIFIED"
                ret = axSolmetixMain1.SetLanguageFile("Solmetix.chs")
                If ret = True Then
                    MessageBox.Show("OK")
                Else
                    MessageBox.Show("Failed")
                End If

            Case "CHINESE TRADITIONAL"
                ret = axSolmetixMain1.SetLanguageFile("Solmetix.cht")
                If ret = True Then
                    MessageBox.Show("OK")
                Else
                    MessageBox.Show("Failed")
                End If

            Case "MALAY"
                ret = axSolmetixMain1.SetLanguageFile("Solmetix.my")
                If ret = True Then
                    MessageBox.Show("OK")
                Else
                    MessageBox.Show("Failed")
                End If

            Case "SPANISH"
                ret = axSolmetixMain1.SetLanguageFile("Solmetix.sp")
                If ret = True Then
                    MessageBox.Show("OK")
                Else
                    MessageBox.Show("Failed")
                End If

            Case "ARABIC"
                ret = axSolmetixMain1.SetLanguageFile("Solmetix.ar")
                If ret = True Then
                    MessageBox.Show("OK")
                Else
                    MessageBox.Show("Failed")
                End If
        End Select



    End Sub

    Private Sub btnPlayBeep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlayBeep.Click
        ' The sensor is initialised on each click with its result ignored, and the beep is
        ' switched on and then straight off.
        axSolmetixMain1.InitSensor()
        axSolmetixMain1.PlayBeep(True)
        axSolmetixMain1.PlayBeep(False)
    End Sub

    Private Sub btnPlayGreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlayGreen.Click
        ' Same pattern as the beep: init, then the green light on and straight off.
        axSolmetixMain1.InitSensor()
        axSolmetixMain1.PlayGreenLight(True)
        axSolmetixMain1.PlayGreenLight(False)
    End Sub

    Private Sub btnPlayRed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlayRed.Click
        axSolmetixMain1.InitSensor()
        axSolmetixMain1.PlayRedLight(True)
        axSolmetixMain1.PlayRedLight(False)
    End Sub

    Private Sub btnSaveJPG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveJPG.Click

        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.Filter = "Jpeg files (*.jpg)|*.jpg|All files (*.*)|*.*"
        ' Cancelling the dialog saves nothing. DefaultExt adds .jpg when the typed name has no
        ' extension.
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            axSolmetixMain1.SaveFingerTemplateAsJPG(SaveFileDialog1.FileName)
        End If

    End Sub

    Private Sub btnSaveBMP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveBMP.Click
        SaveFileDialog1.DefaultExt = "bmp"
        SaveFileDialog1.Filter = "BMP  files (*.bmp)|*.bmp|All files (*.*)|*.*"
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            axSolmetixMain1.SaveFingerTemplateAsBMP(SaveFileDialog1.FileName)
        End If
    End Sub

    Private Sub btnEncrypt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEncrypt.Click
        ' Encrypt reads txtStrEnc and writes txtStrDec, while Decrypt reads txtStrDec and writes
        ' back to txtStrEnc. Both use the key in txtKey, so each button takes the other's output.
        txtStrDec.Text = axSolmetixMain1.Encrypt(txtStrEnc.Text, txtKey.Text)
    End Sub

    Private Sub btnDecrypt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDecrypt.Click
        txtStrEnc.Text = axSolmetixMain1.Decrypt(txtStrDec.Text, txtKey.Text)
    End Sub

    Private Sub btnGet1to1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGet1to1.Click
        ' Reads the engine's current one-to-one threshold, shows it in the text box and logs it.
        txt1to1Threshold.Text = axSolmetixMain1.OneToOneThreshold.ToString
        listBox1.Items.Add("Get One To One Threshold: " + txt1to1Threshold.Text)
    End Sub

    Private Sub btnSet1to1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSet1to1.Click
        ' Empty or non-numeric text is shown as an error and leaves the threshold as it was. The
        ' success line is only logged once the set has returned.
        Try
            axSolmetixMain1.OneToOneThreshold = Convert.ToInt32(txt1to1Threshold.Text)
            listBox1.Items.Add("Set One To One Threshold: " + txt1to1Threshold.Text + " OK")
        Catch ex As FormatException
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub rdbnine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbnine.CheckedChanged
        ' CheckedChanged fires both for the radio being unchecked and for the one being checked.
        ' Only the checked one updates g_sFPVer and the engine, which keeps the pair in step.
        If rdbnine.Checked = True Then
            g_sFPVer = "9"
            axSolmetixMain1.SetFPEngineVersion(9)
        End If

    End Sub

    Private Sub rdbten_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbten.CheckedChanged
        If rdbten.Checked = True Then
            g_sFPVer = "10"
            axSolmetixMain1.SetFPEngineVersion(10)
        End If
    End Sub

    Private Sub btnInit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInit.Click
        ' The version is set from the radio buttons before InitSensor, so the sensor starts with
        ' the chosen engine. A return of 0 is success and 1 and 2 are the two listed errors; any
        ' other value shows nothing.
        If rdbnine.Checked = True Then
            axSolmetixMain1.SetFPEngineVersion(9)
        Else
            axSolmetixMain1.SetFPEngineVersion(10)
        End If
        Dim ret As Integer = axSolmetixMain1.InitSensor()
        Select Case ret
            Case 0
                MessageBox.Show("Success", "SOLMETIX 3.0", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case 1
                MessageBox.Show("Not install driver", "SOLMETIX 3.0", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Case 2
                MessageBox.Show("Not connect sensor", "SOLMETIX 3.0", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

    End Sub

    Private Sub btnVerify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerify.Click


        If rdbnine.Checked = True Then
            axSolmetixMain1.SetFPEngineVersion(9)
        Else
            axSolmetixMain1.SetFPEngineVersion(10)
        End If
        ' GetVerTemplate takes a capture. Only when it returns True is VerifyTemplate read and
        ' matched against the database rows of the current policy.
        Dim retGet As Boolean = axSolmetixMain1.GetVerTemplate()
        If retGet = True Then
            Dim strTmpl As String = axSolmetixMain1.VerifyTemplate
            g_sFgr2 = strTmpl
            Verify(strTmpl)
        End If
    End Sub

    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        If rdbnine.Checked = True Then
            axSolmetixMain1.SetFPEngineVersion(9)
        Else
            axSolmetixMain1.SetFPEngineVersion(10)
        End If
        ' Registration runs with IsAutoRegister on and the CheckFinger value below. On success
        ' nothing is stored yet; only OK is enabled, and the templates are written when OK is
        ' pressed after a username is typed.
        axSolmetixMain1.IsAutoRegister = True
        axSolmetixMain1.CheckFinger = "0000000000"
        Dim retGet As Boolean = axSolmetixMain1.Register
        If retGet = True Then

            lblFingerIndexResult.Text = axSolmetixMain1.FingerIndex.ToString
            MessageBox.Show("Please enter your username")
            txtUsername.Focus()
            btnOK.Enabled = True

            listBox1.Items.Add("CheckFinger: " & axSolmetixMain1.CheckFinger)
        End If
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' Finger slots 1 to 10 are asked for in turn, and each non-empty template becomes its own
        ' row with the same username and policy. For example, if slots 2 and 7 return templates,
        ' two rows are inserted and Register shows two message boxes.
        For i As Integer = 1 To 10 Step 1
            Dim sTmpl As String = axSolmetixMain1.GetRegFingerTemplate(i)
            If Not String.IsNullOrEmpty(sTmpl) Then
                Register(sTmpl)
            End If
        Next
        ' The templates are saved once; the next capture enables OK again.
        btnOK.Enabled = False

    End Sub
    ''' <summary>
    ''' Linear search of the users table. Every row of the current policy is read in id order and
    ''' passed to MatchFinger until the first match, so when two rows would match, the lower id
    ''' wins. The log shows the matched username, or the text False when nothing matched.
    ''' </summary>
    Private Sub Verify(ByVal sFgr As String)
        Dim matchedUser As String = ""
        Dim bMatched As Boolean = False
        listBox1.Items.Add("Matching Start  " + DateTime.Now.ToString("f"))
        Dim objConn As New OleDb.OleDbConnection("Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database Locking Mode=1;Jet OLEDB:Database Password=;Data Source='SolmetixDemo.mdb';Password=;Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:System database=;Jet OLEDB:SFP=False;Extended Properties=;Mode=Share Deny None;Jet OLEDB:New Database Password=;Jet OLEDB:Create System Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False")
        Dim objCmd As OleDb.OleDbCommand
        objConn.Open()
        Try
            ' Rows are filtered by policy, so templates made under the other engine version are
            ' never compared.
            objCmd = New OleDb.OleDbCommand("select * from users where policy = @policy order by id", objConn)
            ' OLE DB binds parameters by position, not by name, so the order of the Add calls must
            ' follow the order of the placeholders in the SQL.
            objCmd.Parameters.Add("@policy", OleDbType.Char).Value = g_sFPVer
            Dim objReader As OleDbDataReader = objCmd.ExecuteReader()


            ' Read is evaluated on each pass even after a match, because And does not
            ' short-circuit. The loop still ends because bMatched is then True.
            Do While (objReader.Read() And bMatched = False)
                ' Columns are read by position, index 1 as the username and index 4 as the
                ' template, which ties this code to the column order of the users table.
                Dim user As String = objReader(1)
                Dim src As String = objReader(4)
                If axSolmetixMain1.MatchFinger(src, sFgr) Then
                    bMatched = True
                    matchedUser = user
                End If

            Loop

            objReader.Close()
        Finally
            objConn.Close()
        End Try
        If matchedUser = "" Then
            matchedUser = "False"
        End If
        listBox1.Items.Add("Verified :" + matchedUser)
        listBox1.Items.Add("Matching End  " & FormatDateTime(DateTime.Now, DateFormat.GeneralDate))
        listBox1.Items.Add("--------------------------------------------------------------------------------")
    End Sub
    ''' <summary>
    ''' Inserts one users row with the text of txtUsername, the given template and g_sFPVer as its
    ''' policy, then confirms with a message box and a log line. Both the capture path through btnOK
    ''' and the file path call it.
    ''' </summary>
    Private Sub Register(ByVal sFgr As String)
        Dim objConn As New OleDb.OleDbConnection("Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database Locking Mode=1;Jet OLEDB:Database Password=;Data Source='SolmetixDemo.mdb';Password=;Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:System database=;Jet OLEDB:SFP=False;Extended Properties=;Mode=Share Deny None;Jet OLEDB:New Database Password=;Jet OLEDB:Create System Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False")
        Dim objCmd As OleDb.OleDbCommand
        objConn.Open()
        ' Placeholders are bound in order: username, template, policy. The names in the Add calls
        ' do not matter; only their order does.
        Dim strInsert As String = "insert into Users (username, fingertemplate, policy) values (@edtUserName, @RegisterTemplate, @policy)"

        Try
            objCmd = New OleDb.OleDbCommand(strInsert, objConn)
            objCmd.Parameters.Add("@edtUserName", OleDbType.Char).Value = txtUsername.Text
            objCmd.Parameters.Add("@RegisterTemplate", OleDbType.Char).Value = sFgr
            objCmd.Parameters.Add("@Policy", OleDbType.Char).Value = g_sFPVer
            objCmd.ExecuteNonQuery()
        Finally
            objConn.Close()
        End Try
        MessageBox.Show("Inserted  record")
        listBox1.Items.Add("Registered User : " + txtUsername.Text)
    End Sub

    Private Sub btnVerTplFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerTplFromFile.Click
        If rdbnine.Checked = True Then
            axSolmetixMain1.SetFPEngineVersion(9)
        Else
            axSolmetixMain1.SetFPEngineVersion(10)
        End If
        ' Cancelling the dialog verifies nothing.
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then
            Exit Sub
        End If
        ' Verify uses the DPI in txtDPI1 (500 by default), while registration from file uses
        ' txtDPI (600 by default). A DPI that is no number is shown as an error.
        Try
            Dim retVerTplFFile As String = axSolmetixMain1.GetVerTemplateFromFile(OpenFileDialog1.FileName, Convert.ToInt32(txtDPI1.Text))
            ' An empty template from the file skips the match without any message.
            If Not String.IsNullOrEmpty(retVerTplFFile) Then
                Verify(retVerTplFFile)
            End If
        Catch ex As FormatException
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    Private Sub btnRegTplFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegTplFromFile.Click
        If rdbnine.Checked = True Then
            axSolmetixMain1.SetFPEngineVersion(9)
        Else
            axSolmetixMain1.SetFPEngineVersion(10)
        End If
        ' The username is checked before the dialog opens, because Register stores the current
        ' txtUsername text with the template.
        If String.IsNullOrEmpty(txtUsername.Text) = True Then
            MessageBox.Show("Please enter your username")
            Exit Sub
        End If
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then
            Exit Sub
        End If
        Try
            Dim retRegTplFFile As String = axSolmetixMain1.GetRegTemplateFromFile(OpenFileDialog1.FileName, Convert.ToInt32(txtDPI.Text))
            If Not String.IsNullOrEmpty(retRegTplFFile) Then
                Register(retRegTplFFile)

            End If
        Catch ex As FormatException
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnAddTempBuffer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTempBuffer.Click
        axSolmetixMain1.InitSensor()
        ' Each press frees the buffer of the last press, creates a new one and replaces FHandle.
        ' Rows are keyed by their id column.
        axSolmetixMain1.FreeBuffer(FHandle)
        FHandle = axSolmetixMain1.CreateBuffer

        Dim iCount As Integer = 0

        Dim objConn As New OleDb.OleDbConnection("Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database Locking Mode=1;Jet OLEDB:Database Password=;Data Source='SolmetixDemo.mdb';Password=;Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:System database=;Jet OLEDB:SFP=False;Extended Properties=;Mode=Share Deny None;Jet OLEDB:New Database Password=;Jet OLEDB:Create System Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False")
        Try
            Dim iRet As Integer
            Dim objCmd As OleDb.OleDbCommand
            objConn.Open()
            ' Unlike Verify, rows are read by column name and not ordered, but they are still
            ' filtered by the current policy, so only templates of the selected engine version
            ' enter the buffer.
            objCmd = New OleDb.OleDbCommand("SELECT * FROM USERS WHERE POLICY = @policy", objConn)
            objCmd.Parameters.Add("@policy", OleDbType.Char).Value = g_sFPVer
            Dim objReader As OleDbDataReader = objCmd.ExecuteReader
            Do While objReader.Read()
                Dim iD As Integer = objReader("id")
                Dim src As String = objReader("fingertemplate")

                ' Each template is stored under its row id, and a return of 0 counts as failure.
                ' For example, with five rows where one add returns 0, the count ends at 4.
                iRet = axSolmetixMain1.AddRegTemplateToBuffer(FHandle, iD, src)

                If iRet = 0 Then
                    listBox1.Items.Add("Add User " + Convert.ToString(iD) + " failed")
                Else
                    iCount = iCount + 1
                End If
            Loop
            objReader.Close()

        Catch ex As Exception
            ' Any error while opening, reading or adding is shown, and the connection is still
            ' closed in Finally.
            MessageBox.Show(ex.Message)
        Finally
            objConn.Close()
        End Try

        ' Clearing here also removes the per-user failure lines written in the loop. If an
        ' exception ends the loop early, it is shown, and the count covers only the rows added
        ' before it.
        listBox1.Items.Clear()
        listBox1.Items.Add("Added Fingerprint to Buffer: " + iCount.ToString)

    End Sub

    Private Sub btnIdentificationBuffer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIdentificationBuffer.Click
        ' Without a captured finger nothing is identified.
        If Not axSolmetixMain1.GetVerTemplate() Then
            Exit Sub
        End If
        Dim sTmpl As String = axSolmetixMain1.VerifyTemplate


        ' The captured template is identified against the buffer at FHandle. A return of -1 is
        ' treated as no match, and any other value is printed as the result.
        Dim iRet As Integer = axSolmetixMain1.IdentificationTemplateFromBuffer(FHandle, sTmpl)
        listBox1.Items.Add("--------------------------------------------------------------------------------")
        listBox1.Items.Add("Matching Start  " & FormatDateTime(DateTime.Now, DateFormat.GeneralDate))
        If iRet <> -1 Then
            listBox1.Items.Add("Verified Fingerprint: " + iRet.ToString)
        Else
            listBox1.Items.Add("Verified failed!")
        End If
        listBox1.Items.Add("Matching End  " & FormatDateTime(DateTime.Now, DateFormat.GeneralDate))
        listBox1.Items.Add("--------------------------------------------------------------------------------")
        ' Both buffer text boxes are emptied after each identification.
        txtUsernameBuffer.Text = ""
        txtUserIDBuffer.Text = ""
    End Sub

    Private Sub btnRegisterTempBuffer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegisterTempBuffer.Click
        Dim objConn As OleDb.OleDbConnection = Nothing
        Dim objCmd As OleDb.OleDbCommand
        Dim objReader As OleDbDataReader
        Dim iD As Integer
        Dim sDuplicate As String = ""

        ' A user name is required before the id check and capture.
        If txtUsernameBuffer.Text = "" Then
            MessageBox.Show("Please enter your user name.")
            txtUsernameBuffer.Focus()
        Else
            Try
                objConn = New OleDb.OleDbConnection("Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database Locking Mode=1;Jet OLEDB:Database Password=;Data Source='SolmetixDemo.mdb';Password=;Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider='Microsoft.Jet.OLEDB.4.0';Jet OLEDB:System database=;Jet OLEDB:SFP=False;Extended Properties=;Mode=Share Deny None;Jet OLEDB:New Database Password=;Jet OLEDB:Create System Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False")
                objConn.Open()


                ' All ids are read without the policy filter and compared with the typed number,
                ' so an id used under either engine version counts as taken. For example, with ids
                ' 1, 2 and 5 in the table, typing 5 is rejected and typing 6 goes on to capture.
                objCmd = New OleDb.OleDbCommand("select id from users", objConn)
                objReader = objCmd.ExecuteReader()

                Do While objReader.Read()

                    iD = objReader("id")

                    ' The typed text is read as the id that the buffer add below takes. Text that is
                    ' no number is shown as an error by the Catch.
                    If iD = Convert.ToInt32(txtUsernameBuffer.Text) Then
                        sDuplicate = "duplicate"
                    End If

                Loop


                If Not String.IsNullOrEmpty(sDuplicate) = True Then
                    MessageBox.Show("Duplicate User ID. Please insert others ID.")
                Else
                    axSolmetixMain1.IsAutoRegister = True
                    ' This capture uses a different CheckFinger value from btnRegister_Click, and
                    ' the result is read from RegisterTemplate instead of the per-finger slots.
                    axSolmetixMain1.CheckFinger = "1000000000"

                    Dim retGet As Boolean = axSolmetixMain1.Register


                    If retGet = True Then

                        lblFingerIndexResult.Text = Convert.ToString(axSolmetixMain1.FingerIndex)

                        Dim sTmpl As String = axSolmetixMain1.RegisterTemplate
                        ' The template goes only into the buffer, under the typed number; no
                        ' database row is written here.
                        Dim iRet As Integer = axSolmetixMain1.AddRegTemplateToBuffer(FHandle, Convert.ToInt32(txtUsernameBuffer.Text), sTmpl)

                        If iRet = 0 Then
                            listBox1.Items.Add("Register template into buffer failed!")
                        Else
                            listBox1.Items.Add("Register template into buffer succesful!")
                        End If

                    End If
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                ' The null-conditional close covers a failure that happens before the connection
                ' was created.
                objConn?.Close()
            End Try
        End If
    End Sub

    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Releases the buffer handle held in FHandle when the window closes.
        axSolmetixMain1.FreeBuffer(FHandle)
    End Sub

    Private Sub btnRemoveIDBuffer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveIDBuffer.Click
        ' Empty or non-numeric text asks for the id again.
        Dim iD As Integer
        If Not Integer.TryParse(txtUserIDBuffer.Text, iD) Then
            MessageBox.Show("Please enter your user ID.")
            txtUserIDBuffer.Focus()
        Else
            ' A return of 0 from the remove call means failure.
            Dim iRet As Integer = axSolmetixMain1.RemoveRegTemplateFromBuffer(FHandle, iD)
            If iRet = 0 Then
                listBox1.Items.Add("Remove ID from buffer failed!")
            Else
                listBox1.Items.Add("Remove ID from buffer succesful!")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Nothing runs on load; all setup is done in the constructor.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Choosing an item loads nothing; the language file is set only when btnSetLanguage is
    ''' pressed.
    ''' </summary>
    Private Sub cboSetLanguage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSetLanguage.SelectedIndexChanged

    End Sub
End Class
End Namespace
