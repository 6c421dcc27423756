Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Mono.Data.Sqlite
Imports SOLMETIX_3._0

''' <summary>
''' The Visual Basic program's Form1, shown, with a copy of SolmetixDemo.mdb in a temporary working
''' folder. Clicks run as a user's do; message boxes are recorded and closed, and a file dialog is
''' answered with the file given, or cancelled.
''' </summary>
Public NotInheritable Class Window
    Implements IDisposable

    Public ReadOnly Form As Form1
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
    Private ReadOnly home As String = Environment.CurrentDirectory

    Public Sub New()
        Directory.CreateDirectory(Folder)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SolmetixDemo.mdb"), Path.Combine(Folder, "SolmetixDemo.mdb"))
        Environment.CurrentDirectory = Folder
        Sensor(Nothing)
        Form = New Form1()
        Form.Show()
    End Sub

    Public ReadOnly Property Log As List(Of String)
        Get
            Return [Get](Of ListBox)("listBox1").Items.Cast(Of String)().ToList()
        End Get
    End Property

    ''' <summary>
    ''' A field of the form; a WithEvents control keeps its own under a leading underscore.
    ''' </summary>
    Public Function [Get](Of T)(name As String) As T
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim field As FieldInfo = If(GetType(Form1).GetField("_" & name, flags), GetType(Form1).GetField(name, flags))
        Return CType(field.GetValue(Form), T)
    End Function

    Public Sub Type(box As String, text As String)
        [Get](Of Control)(box).Text = text
    End Sub

    Public Sub Sensor(image As String)
        Environment.SetEnvironmentVariable("SOLMETIX_SENSOR", image)
    End Sub

    ''' <summary>
    ''' A file dialog is answered only after some ticks: Mono's dialog deadlocks when it closes while
    ''' its thread still makes thumbnails of the folder's images.
    ''' </summary>
    Public Sub Click(button As String, Optional file As String = Nothing)
        Dim timer As New Timer With {.Interval = 50}
        Dim ticks As Integer = 0
        AddHandler timer.Tick,
            Sub()
                For Each dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot Form).ToList()
                    Dim text As Object = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(dialog)
                    If text IsNot Nothing Then
                        Messages.Add(CStr(text))
                        dialog.Close()
                    ElseIf ticks < 6 Then
                        ticks += 1
                    ElseIf file IsNot Nothing Then
                        dialog.AcceptButton.PerformClick()
                    Else
                        dialog.Close()
                    End If
                Next
            End Sub
        If file IsNot Nothing Then
            [Get](Of FileDialog)("OpenFileDialog1").FileName = file
            [Get](Of FileDialog)("SaveFileDialog1").FileName = file
        End If
        timer.Start()
        Try
            Dim control As Control = [Get](Of Control)(button)
            If TypeOf control Is RadioButton Then
                DirectCast(control, RadioButton).PerformClick()
            Else
                DirectCast(control, Button).PerformClick()
            End If
        Finally
            timer.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A 64 x 64 grey image of 32 x 32 random cells; the first cells given as changed take other
    ''' values.
    ''' </summary>
    Public Function Image(seed As Integer, Optional changed As Integer = 0) As String
        Dim file As String = Path.Combine(Folder, "finger" & seed & "-" & changed & ".png")
        Dim random As New Random(seed), other As New Random(seed + 1000)
        Using picture As New Bitmap(64, 64)
            For cell As Integer = 0 To 1023
                Dim grey As Integer = If(cell < changed, other.Next(256), random.Next(256))
                If cell < changed Then random.Next(256)
                For i As Integer = 0 To 3
                    picture.SetPixel((cell Mod 32) * 2 + i Mod 2, (cell \ 32) * 2 + i \ 2, Color.FromArgb(grey, grey, grey))
                Next
            Next
            picture.Save(file, ImageFormat.Png)
        End Using
        Return file
    End Function

    Public Function Rows() As List(Of Object())
        Dim result As New List(Of Object())
        Using connection As New SqliteConnection("Data Source=" & Path.Combine(Folder, "SolmetixDemo.mdb"))
            connection.Open()
            Dim reader As SqliteDataReader = New SqliteCommand("select id, username, policy, fingertemplate from users order by id", connection).ExecuteReader()
            While reader.Read()
                result.Add(New Object() {reader.GetInt64(0), reader(1), reader(2), reader(3)})
            End While
        End Using
        Return result
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
        Environment.CurrentDirectory = home
        Directory.Delete(Folder, True)
    End Sub
End Class
