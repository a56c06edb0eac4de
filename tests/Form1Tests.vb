''' <summary>
''' Drives Form1 through its buttons and grid. A timer answers each modal window inside its loop:
''' Mono's file dialog is given the test's mirror file in its file name box (the editable ComboBox),
''' and a message box is closed after its caption is kept.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own random folder under the temp path, and Dispose deletes it
    ''' along with everything inside, so the mirror files of different tests never meet.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly mirrorFile As String = Path.Combine(folder, "xeenmirr.txt")
    ''' <summary>
    ''' Holds the caption of every modal window the timer has answered, in the order they appeared,
    ''' so a test can check which dialogs came up.
    ''' </summary>
    Private ReadOnly captions As New List(Of String)
    ''' <summary>
    ''' Holds the windows already answered, so a window that is still open on a later tick is not
    ''' filled in or closed a second time.
    ''' </summary>
    Private ReadOnly answered As New List(Of Form)
    ''' <summary>
    ''' A modal dialog runs its own message loop, which still raises this timer's Tick; that is how
    ''' the test answers a dialog while the button click that opened it is still blocked.
    ''' </summary>
    Private WithEvents dialogs As New Timer With {.Interval = 50}

    Public Sub New()
        Directory.CreateDirectory(folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        dialogs.Stop()
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' Answers only the first new modal window on each tick; any other waits for the next tick, 50
    ''' ms later.
    ''' </summary>
    Private Sub AnswerDialogs(sender As Object, e As EventArgs) Handles dialogs.Tick
        For Each f As Form In Application.OpenForms
            If f.Modal AndAlso Not answered.Contains(f) Then
                answered.Add(f)
                captions.Add(f.Text)
                If f.Text = "Open" Then
                    ' The file name box is taken to be the first ComboBox whose style is DropDown,
                    ' that is, the editable one.
                    f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = mirrorFile
                    f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                Else
                    f.Close()
                End If
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds one 32-byte record: the ASCII name from offset 0, then map, x, y and facing at bytes
    ''' 28 to 31, with any unused name bytes left zero.
    ''' </summary>
    Private Shared Function Record(name As String, map As Byte, x As Byte, y As Byte, facing As Byte) As Byte()
        Dim data(31) As Byte
        Text.Encoding.ASCII.GetBytes(name).CopyTo(data, 0)
        data(28) = map : data(29) = x : data(30) = y : data(31) = facing
        Return data
    End Function

    ''' <summary>
    ''' Exactly 28 characters long, so it fills the whole name field and leaves no zero byte after
    ''' it.
    ''' </summary>
    Private Shared ReadOnly FullName As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ12"
    ''' <summary>
    ''' 96 bytes, three records; the middle record uses 255, 31, 31 and 3, the top values the tests
    ''' expect to be accepted.
    ''' </summary>
    Private Shared ReadOnly ThreeRecords As Byte() =
        Record("Castle", 1, 2, 3, 0).Concat(Record(FullName, 255, 31, 31, 3)).Concat(Record("Tower", 10, 5, 6, 2)).ToArray()

    ''' <summary>Shows a Form1 and connects it to the given file contents.</summary>
    Private Function Connected(contents As Byte()) As Form1
        File.WriteAllBytes(mirrorFile, contents)
        Dim form As New Form1()
        form.Show()
        ' The timer must be running before the click, because the click does not return until the
        ' Open dialog has been answered.
        dialogs.Start()
        form.btnConnect.PerformClick()
        Return form
    End Function

    Private Shared Function RowValues(form As Form1, row As Integer) As String
        Return String.Join(",", form.DataGridView1.Rows(row).Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value)))
    End Function

    ''' <summary>
    ''' Calls the protected OnCreateMainForm, so a test gets the form the application would start
    ''' with, without running the application.
    ''' </summary>
    Private Class StartingApplication
        Inherits XeenMirrorMaker.My.MyApplication

        Public Function CreateMainForm() As Form
            OnCreateMainForm()
            Return MainForm
        End Function
    End Class

    <Fact>
    Public Sub Start_MainFormComesUpLocked()
        Dim form = DirectCast(New StartingApplication().CreateMainForm(), Form1)
        form.Show()
        Assert.False(form.btnSave.Enabled)
        Assert.False(form.DataGridView1.Enabled)
        form.Close()
    End Sub

    <Fact>
    Public Sub Connect_ShowsARowForEveryRecordAndUnlocks()
        Dim form = Connected(ThreeRecords)
        Assert.Equal(3, form.DataGridView1.Rows.Count)
        Assert.Equal("Castle,1,2,3,0", RowValues(form, 0))
        Assert.Equal(FullName & ",255,31,31,3", RowValues(form, 1))
        Assert.Equal("Tower,10,5,6,2", RowValues(form, 2))
        Assert.True(form.btnSave.Enabled)
        Assert.True(form.DataGridView1.Enabled)
        form.Close()
    End Sub

    <Fact>
    Public Sub Connect_LengthNotAMultipleOf32_ShowsErrorAndStaysLocked()
        ' 33 bytes is one whole record plus one byte, and 33 mod 32 = 1.
        Dim form = Connected(ThreeRecords.Take(33).ToArray())
        Assert.Equal({"Open", "Error"}, captions)
        Assert.Equal(0, form.DataGridView1.Rows.Count)
        Assert.False(form.btnSave.Enabled)
        Assert.False(form.DataGridView1.Enabled)
        form.Close()
    End Sub

    <Fact>
    Public Sub Connect_EmptyFileAfterAnother_ShowsNoRows()
        Dim form = Connected(ThreeRecords)
        File.WriteAllBytes(mirrorFile, {})
        answered.Clear() ' Mono shows the same dialog window again
        form.btnConnect.PerformClick()
        Assert.Equal({"Open", "Open"}, captions)
        Assert.Equal(0, form.DataGridView1.Rows.Count)
        form.Close()
    End Sub

    <Fact>
    Public Sub Edit_StoresAnAcceptedValue_AndPutsItBackForAnXOver31()
        Dim form = Connected(ThreeRecords)
        Dim x = form.DataGridView1.Rows(2).Cells(2)
        ' "7" is accepted and stored, then "32" is rejected and the cell goes back to the stored
        ' 7.
        x.Value = "7"
        x.Value = "32"
        Assert.Equal("7", CStr(x.Value))
        form.Close()
    End Sub

    <Fact>
    Public Sub Edit_RejectedValuesPutBackTheStoredOne()
        Dim form = Connected(ThreeRecords)
        Dim row = form.DataGridView1.Rows(2)
        row.Cells(0).Value = ""
        row.Cells(1).Value = "256"
        row.Cells(3).Value = "32"
        row.Cells(4).Value = "4"
        Assert.Equal("Tower,10,5,6,2", RowValues(form, 2))
        ' 30 characters; the test expects only the first 28 to be kept.
        row.Cells(0).Value = FullName & "XY"
        Assert.Equal(FullName, CStr(row.Cells(0).Value))
        form.Close()
    End Sub

    <Fact>
    Public Sub Save_WritesEveryRecordBackAndReportsSuccess()
        Dim form = Connected(ThreeRecords)
        Dim row = form.DataGridView1.Rows(2)
        row.Cells(0).Value = "Gate"
        row.Cells(1).Value = "200"
        row.Cells(2).Value = "31"
        row.Cells(3).Value = "0"
        row.Cells(4).Value = "3"
        form.btnSave.PerformClick()
        Assert.Equal({"Open", "Success!"}, captions)
        ' The first 64 bytes are the first two records, which should come back unchanged.
        Assert.Equal(ThreeRecords.Take(64).Concat(Record("Gate", 200, 31, 0, 3)), File.ReadAllBytes(mirrorFile))
        form.Close()
    End Sub

    <Fact>
    Public Sub Exit_ClosesTheForm()
        Dim form As New Form1()
        form.Show()
        form.btnExit.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

End Class
