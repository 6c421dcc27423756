Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.PowerPacks
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Every test builds its own Window, which changes the process-wide current directory and the
''' SOLMETIX_SENSOR environment variable. The tests therefore run one at a time, as the assembly
''' attribute above sets. Rows are read back with Window.Rows, log lines from listBox1 through
''' Window.Log, and message boxes through Window.Messages.
''' </summary>
Public Class Form1Tests

    <Fact>
    Public Sub Form1HasItsIconAndSeparatorLine()
        Using window As New Window()
            Assert.Equal(32, window.Form.Icon.Width)
            ' Get looks for a field named with a leading underscore first, so this finds the
            ' form's container whichever way the designer declared it.
            Dim container As ShapeContainer = window.Get(Of ShapeContainer)("ShapeContainer1")
            Assert.Contains(container, window.Form.Controls.Cast(Of Control)())
            ' The container holds exactly one shape, the form's LineShape1, and nothing else.
            Assert.Equal(New Shape() {window.Get(Of LineShape)("LineShape1")}, container.Shapes)
        End Using
    End Sub

    <Fact>
    Public Sub InitSensorTellsWhetherAFingerImageIsThere()
        Using window As New Window()
            ' Sensor only sets SOLMETIX_SENSOR to the image's path, so the next button that reads
            ' the sensor sees this picture.
            window.Sensor(window.Image(1))
            window.Click("btnInit")
            ' This path is never written, so the sensor finds no image and initialisation reports
            ' a failure.
            window.Sensor(Path.Combine(window.Folder, "none.png"))
            window.Click("btnInit")
            ' Messages records message box texts in the order they appeared: one for the present
            ' image, one for the missing file.
            Assert.Equal(New String() {"Success", "Not connect sensor"}, window.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub SetLanguageLoadsEachOfTheSixAndIgnoresOtherText()
        Using window As New Window()
            ' Six real language names are followed by one unknown text.
            For Each language As String In New String() {"ENGLISH", "CHINESE SIMPLIFIED", "CHINESE TRADITIONAL", "MALAY", "SPANISH", "ARABIC", "KLINGON"}
                window.Type("cboSetLanguage", language)
                window.Click("btnSetLanguage")
            Next
            ' Only six messages appear, so the unknown text opens no message box at all.
            Assert.Equal(Enumerable.Repeat("OK", 6), window.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub FPVersionChoosesThePolicyAndEngineOfNewTemplates()
        Using window As New Window()
            ' Click calls PerformClick on a RadioButton as well, so the version choice takes
            ' effect before the next registration.
            window.Click("rdbten")
            RegisterFromFile(window, "ten", window.Image(1))
            window.Click("rdbnine")
            RegisterFromFile(window, "nine", window.Image(1))
            ' Rows are ordered by id, so the first registration comes first; column 2 is the
            ' policy stored with each row.
            Assert.Equal(New String() {"10", "9"}, window.Rows().Select(Function(row) CStr(row(2))))
            ' The text before the first colon of the stored template names the engine that made
            ' it.
            Assert.Equal(New String() {"SMX10", "SMX9"}, window.Rows().Select(Function(row) CStr(row(3)).Split(":"c)(0)))
        End Using
    End Sub

    <Fact>
    Public Sub RegisterShowsTheFingerIndexAndLogsCheckFinger()
        Using window As New Window()
            window.Sensor(window.Image(1))
            window.Click("btnRegister")
            Assert.Equal("1", window.Get(Of Label)("lblFingerIndexResult").Text)
            Assert.Equal(New String() {"Please enter your username"}, window.Messages)
            ' Register logs the result of its finger check and then asks for a username before
            ' anything is stored.
            Assert.Equal(New String() {"CheckFinger: 1000000000"}, window.Log)
        End Using
    End Sub

    <Fact>
    Public Sub RegisterThenOkStoresTheUserWithItsPolicy()
        Using window As New Window()
            window.Sensor(window.Image(1))
            window.Click("btnRegister")
            window.Type("txtUsername", "alice")
            window.Click("btnOK")
            ' Single also asserts that Register followed by OK stored exactly one row.
            Dim row As Object() = window.Rows().Single()
            ' Skipping the id leaves username and policy; with no radio button clicked, the policy
            ' is "9".
            Assert.Equal(New Object() {"alice", "9"}, row.Skip(1).Take(2))
            Assert.StartsWith("SMX9:", CStr(row(3)))
            ' The double space is part of the expected text and must match exactly.
            Assert.Equal("Inserted  record", window.Messages.Last())
            Assert.Equal("Registered User : alice", window.Log.Last())
        End Using
    End Sub

    <Fact>
    Public Sub VerifyLogsTheUserOfTheCurrentPolicyOrFalse()
        Using window As New Window()
            ' alice and bob are stored under policy 9; the third image is stored only under policy
            ' 10, and the last radio click switches back to 9.
            RegisterFromFile(window, "alice", window.Image(1))
            RegisterFromFile(window, "bob", window.Image(2))
            window.Click("rdbten")
            RegisterFromFile(window, "ten", window.Image(3))
            window.Click("rdbnine")
            window.Sensor(window.Image(2))
            window.Click("btnVerify")
            window.Sensor(window.Image(3))
            window.Click("btnVerify")
            ' Image 2 matches bob, but image 3 has no template under the current policy, so
            ' verification logs False.
            Assert.Equal(New String() {"Verified :bob", "Verified :False"}, window.Log.Where(Function(line) line.StartsWith("Verified")))
        End Using
    End Sub

    <Fact>
    Public Sub RegTemplateFromFileNeedsAUserNameAndStoresTheFile()
        Using window As New Window()
            ' The dialog is answered with the image, but with no username typed only the prompt
            ' appears and no row is written.
            window.Click("btnRegTplFromFile", window.Image(1))
            Assert.Equal(New String() {"Please enter your username"}, window.Messages)
            Assert.Empty(window.Rows())
            RegisterFromFile(window, "carol", window.Image(1))
            ' With no file given, Click closes the dialog after its waiting ticks; the single row
            ' afterwards shows that a cancelled dialog stores nothing.
            window.Click("btnRegTplFromFile")
            Assert.Equal("carol", window.Rows().Single()(1))
        End Using
    End Sub

    <Fact>
    Public Sub VerTemplateFromFileVerifiesTheFile()
        Using window As New Window()
            RegisterFromFile(window, "alice", window.Image(1))
            ' The open dialog is answered with the very image alice was registered from.
            window.Click("btnVerTplFromFile", window.Image(1))
            Assert.Contains("Verified :alice", window.Log)
        End Using
    End Sub

    <Fact>
    Public Sub SaveTplWritesTheLastImageAsJpegAndBitmap()
        Using window As New Window()
            window.Sensor(window.Image(1))
            ' Verifying captures an image from the sensor, so the save buttons have a last image
            ' to write.
            window.Click("btnVerify")
            Dim jpg As String = Path.Combine(window.Folder, "saved.jpg"), bmp As String = Path.Combine(window.Folder, "saved.bmp")
            ' Click puts the file name into both the open and the save dialog, so whichever one
            ' the button shows gets this path.
            window.Click("btnSaveJPG", jpg)
            window.Click("btnSaveBMP", bmp)
            ' FF D8 is the JPEG start-of-image marker, and BM below is the bitmap header.
            Assert.Equal(New Byte() {&HFF, &HD8}, File.ReadAllBytes(jpg).Take(2))
            Assert.Equal("BM", New String(File.ReadAllBytes(bmp).Take(2).Select(Function(b) ChrW(b)).ToArray()))
        End Using
    End Sub

    <Fact>
    Public Sub EncryptAndDecryptRoundTripUnderTheSameKeyOnly()
        Using window As New Window()
            window.Type("txtKey", "secret")
            window.Type("txtStrEnc", "template text")
            window.Click("btnEncrypt")
            ' Encrypt writes its result into txtStrDec, which must not come out empty.
            Assert.NotEqual("", window.Get(Of TextBox)("txtStrDec").Text)
            ' The source box is cleared, so the restored text can only come from Decrypt.
            window.Type("txtStrEnc", "")
            window.Click("btnDecrypt")
            Assert.Equal("template text", window.Get(Of TextBox)("txtStrEnc").Text)
            window.Type("txtKey", "other")
            window.Click("btnDecrypt")
            ' Under another key the decrypted text comes back empty instead of as the original.
            Assert.Equal("", window.Get(Of TextBox)("txtStrEnc").Text)
        End Using
    End Sub

    <Fact>
    Public Sub GetAndSetOneToOneThreshold()
        Using window As New Window()
            window.Type("txt1to1Threshold", "55")
            window.Click("btnSet1to1")
            ' The box is cleared first, so the 55 shown afterwards was read back through Get.
            window.Type("txt1to1Threshold", "")
            window.Click("btnGet1to1")
            Assert.Equal("55", window.Get(Of TextBox)("txt1to1Threshold").Text)
            Assert.Equal(New String() {"Set One To One Threshold: 55 OK", "Get One To One Threshold: 55"}, window.Log)
        End Using
    End Sub

    <Fact>
    Public Sub PlayButtonsSwitchTheirSignalOnAndOff()
        Using window As New Window()
            Dim console As TextWriter = System.Console.Out
            Dim output As New StringWriter()
            ' The play buttons write to the console; the output is captured here and restored in
            ' Finally, so a failing click cannot leave Console writing into the StringWriter.
            System.Console.SetOut(output)
            Try
                window.Click("btnPlayBeep")
                window.Click("btnPlayGreen")
                window.Click("btnPlayRed")
            Finally
                System.Console.SetOut(console)
            End Try
            ' Each button writes an on line and then an off line, with the sensor prefix, in click
            ' order.
            Assert.Equal(
                New String() {"beep on", "beep off", "green light on", "green light off", "red light on", "red light off"}.Select(Function(s) "SOLMETIX sensor: " & s),
                output.ToString().Split(New String() {Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries))
        End Using
    End Sub

    <Fact>
    Public Sub AddAllTemplatesIntoBufferCountsTheRowsOfTheCurrentPolicy()
        Using window As New Window()
            RegisterFromFile(window, "alice", window.Image(1))
            RegisterFromFile(window, "bob", window.Image(2))
            window.Click("rdbten")
            RegisterFromFile(window, "carol", window.Image(3))
            window.Click("rdbnine")
            window.Click("btnAddTempBuffer")
            ' Only the two rows stored under policy 9 are added; carol's row under policy 10 is
            ' left out.
            Assert.Equal(New String() {"Added Fingerprint to Buffer: 2"}, window.Log)
        End Using
    End Sub

    <Fact>
    Public Sub IdentificationFromBufferGivesTheMatchingIdOrFails()
        Using window As New Window()
            RegisterFromFile(window, "alice", window.Image(1))
            RegisterFromFile(window, "bob", window.Image(2))
            window.Click("btnAddTempBuffer")
            window.Sensor(window.Image(2))
            window.Click("btnIdentificationBuffer")
            window.Sensor(window.Image(3))
            window.Click("btnIdentificationBuffer")
            ' Image 2 identifies bob's id 2; image 3 was never registered, so identification
            ' fails.
            Assert.Equal(New String() {"Verified Fingerprint: 2", "Verified failed!"}, window.Log.Where(Function(line) line.StartsWith("Verified")))
        End Using
    End Sub

    <Fact>
    Public Sub RegisterTemplatesIntoBufferRefusesAStoredIdAndAddsUnderTheTypedOne()
        Using window As New Window()
            RegisterFromFile(window, "alice", window.Image(1))
            window.Click("btnAddTempBuffer")
            window.Sensor(window.Image(2))
            ' Id 1 already belongs to alice's template in the buffer, so it is refused as a
            ' duplicate.
            window.Type("txtUsernameBuffer", "1")
            window.Click("btnRegisterTempBuffer")
            Assert.Equal("Duplicate User ID. Please insert others ID.", window.Messages.Last())
            window.Type("txtUsernameBuffer", "alice")
            window.Click("btnRegisterTempBuffer")
            ' A non-numeric id fails to parse, and the FormatException text is shown.
            Assert.Equal("Input string was not in a correct format.", window.Messages.Last())
            window.Type("txtUsernameBuffer", "7")
            window.Click("btnRegisterTempBuffer")
            Assert.Equal("Register template into buffer succesful!", window.Log.Last())
            ' The sensor still holds image 2, so this identification returns the new id 7, and
            ' image 1 afterwards returns alice's 1.
            window.Click("btnIdentificationBuffer")
            window.Sensor(window.Image(1))
            window.Click("btnIdentificationBuffer")
            Assert.Equal(New String() {"Verified Fingerprint: 7", "Verified Fingerprint: 1"}, window.Log.Where(Function(line) line.StartsWith("Verified")))
        End Using
    End Sub

    <Fact>
    Public Sub RemoveIdFromBufferSucceedsOnlyForAnIdInTheBuffer()
        Using window As New Window()
            RegisterFromFile(window, "alice", window.Image(1))
            window.Click("btnAddTempBuffer")
            window.Type("txtUserIDBuffer", "1")
            window.Click("btnRemoveIDBuffer")
            window.Click("btnRemoveIDBuffer")
            ' Skip drops the "Added" line; removing the same id a second time fails because it is
            ' already gone.
            Assert.Equal(New String() {"Remove ID from buffer succesful!", "Remove ID from buffer failed!"}, window.Log.Skip(1))
        End Using
    End Sub

    <Fact>
    Public Sub ClosingTheWindowFreesTheBuffer()
        Using window As New Window()
            RegisterFromFile(window, "alice", window.Image(1))
            window.Click("btnAddTempBuffer")
            window.Sensor(window.Image(1))
            Dim sensor As Solmetix.SolmetixMain = window.Get(Of Solmetix.SolmetixMain)("axSolmetixMain1")
            ' The sensor control is driven directly here: GetVerTemplate captures the current
            ' image into VerifyTemplate.
            sensor.GetVerTemplate()
            ' FHandle is the form's buffer handle, read before the form closes.
            Dim handle As Integer = window.Get(Of Integer)("FHandle")
            Assert.Equal(1, sensor.IdentificationTemplateFromBuffer(handle, sensor.VerifyTemplate))
            window.Form.Close()
            ' After Close the same handle no longer identifies anything and returns -1.
            Assert.Equal(-1, sensor.IdentificationTemplateFromBuffer(handle, sensor.VerifyTemplate))
        End Using
    End Sub

    <Fact>
    Public Sub AFingerMatchesOnlyWhileItsScoreReachesTheThreshold()
        Using window As New Window()
            RegisterFromFile(window, "alice", window.Image(1))
            ' changed:=256 redraws the first 256 of 1024 cells, the top 8 cell rows (16 pixel
            ' rows), from the other generator. Image still advances the first generator for these
            ' cells, so the remaining 768 cells stay identical to image 1.
            window.Sensor(window.Image(1, changed:=256))
            window.Click("btnVerify")
            window.Type("txt1to1Threshold", "90")
            window.Click("btnSet1to1")
            window.Click("btnVerify")
            ' The changed image passes at the default threshold but fails once the threshold is
            ' 90.
            Assert.Equal(New String() {"Verified :alice", "Verified :False"}, window.Log.Where(Function(line) line.StartsWith("Verified")))
        End Using
    End Sub

    <Fact>
    Public Sub TemplatesOfAnotherEngineVersionNeverMatch()
        Using window As New Window()
            RegisterFromFile(window, "alice", window.Image(1))
            window.Click("btnAddTempBuffer")
            ' The buffer was filled with version-9 templates; switching to version 10 makes the
            ' same finger fail.
            window.Click("rdbten")
            window.Sensor(window.Image(1))
            window.Click("btnIdentificationBuffer")
            Assert.Contains("Verified failed!", window.Log)
        End Using
    End Sub

    <Fact>
    Public Sub WithoutASensorImageNothingIsCapturedAndNoStaleFingerIsIdentified()
        Using window As New Window()
            RegisterFromFile(window, "alice", window.Image(1))
            window.Click("btnAddTempBuffer")
            window.Sensor(window.Image(1))
            window.Click("btnIdentificationBuffer")
            ' Setting the variable to Nothing removes it, so the sensor has no image.
            window.Sensor(Nothing)
            window.Click("btnIdentificationBuffer")
            ' Only one Verified line appears, so the earlier capture is not reused once the image
            ' is gone.
            Assert.Equal(New String() {"Verified Fingerprint: 1"}, window.Log.Where(Function(line) line.StartsWith("Verified")))
            Dim logged As Integer = window.Log.Count
            window.Click("btnRegister")
            window.Click("btnVerify")
            Assert.Equal(logged, window.Log.Count)
            ' Register and Verify without an image add no log lines and open no message box; the
            ' only message is from the earlier file registration.
            Assert.Equal(New String() {"Inserted  record"}, window.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub AFileThatIsNoImageGivesNoTemplate()
        Using window As New Window()
            Dim text As String = Path.Combine(window.Folder, "note.txt")
            File.WriteAllText(text, "not an image")
            ' A file that is not an image is used for registration, for verification, and then for
            ' a cancelled verification; none of them stores a row or logs a line.
            RegisterFromFile(window, "alice", text)
            window.Click("btnVerTplFromFile", text)
            window.Click("btnVerTplFromFile")
            Assert.Empty(window.Rows())
            Assert.Empty(window.Log)
        End Using
    End Sub

    <Fact>
    Public Sub AMissingDatabaseFileIsNotCreated()
        Using window As New Window()
            Dim database As String = Path.Combine(window.Folder, "SolmetixDemo.mdb")
            ' Window copied the database into Folder, which is also the current directory, so
            ' deleting it leaves the form with no database.
            File.Delete(database)
            window.Sensor(window.Image(1))
            ' The exception passes out through PerformClick and the Click helper.
            Assert.Throws(Of FileNotFoundException)(Sub() window.Click("btnVerify"))
            window.Click("btnAddTempBuffer")
            Assert.Equal("Added Fingerprint to Buffer: 0", window.Log.Last())
            ' Adding to the buffer reads no rows and logs 0, and no new database file is created
            ' in its place.
            Assert.False(File.Exists(database))
        End Using
    End Sub

    ''' <summary>
    ''' The username is typed first, because registration from a file asks for it before storing the
    ''' template.
    ''' </summary>
    Private Shared Sub RegisterFromFile(window As Window, user As String, image As String)
        window.Type("txtUsername", user)
        window.Click("btnRegTplFromFile", image)
    End Sub
End Class
