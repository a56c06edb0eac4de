''' <summary>
''' Loads a file of 32-byte records into MirrorWords, shows them in a grid for editing, and writes
''' them back to the same file. Connect picks the file, ReadFile checks its size, ParseData decodes
''' it and BuildDG fills the grid before the form unlocks. Each user edit passes through the
''' CellValueChanged handler, which reverts out-of-range input and copies the row into MirrorWords
''' for SaveFile to re-encode. The runningUpdate flag stops grid writes made by code from counting
''' as edits.
''' </summary>
Public Class Form1
    Private Const byte0 As Byte = &H0

    ''' <summary>
    ''' Decoded records in file order; grid row i is filled from element i, and edits in row i are
    ''' copied back to it.
    ''' </summary>
    Private MirrorWords() As XeenMirror
    ''' <summary>
    ''' Also set by the edit handler while it reverts cells, since each revert raises
    ''' CellValueChanged again.
    ''' </summary>
    Private runningUpdate As Boolean = False
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        CloseMe()
    End Sub
    Private Sub Connect()
        ' Locks the grid and Save button before the dialog opens.
        LockForm()

        OpenFileDialog1.FileName = ""
        If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        'read data...
        If ReadFile() = False Then Exit Sub
        ' Reached only after a successful read, so a cancelled dialog or a failed read leaves the
        ' grid and Save disabled.
        LockForm(False)

    End Sub

    Private Function ReadFile() As Boolean
        Dim BinData() As Byte

        Try
            BinData = System.IO.File.ReadAllBytes(OpenFileDialog1.FileName)
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & vbCrLf & ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        ' Records are 32 bytes each, so any other length is rejected before parsing; e.g. 96 bytes
        ' gives three records, while 100 bytes is refused.
        If BinData.Length Mod 32 <> 0 Then  ' not a mult of 32
            MessageBox.Show("File error: " & BinData.Length & " mod 32 <> 0 == WTF" & vbCrLf & vbCrLf & "Not a mirror file?", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return ParseData(BinData)
    End Function


    Private Function ParseData(ByRef rawData() As Byte)
        Dim nameEnd As UInt32
        Dim x As UInt32 = 0

        ' An empty file is an empty list, so the list read before it does not stay.
        ReDim MirrorWords(-1)
        ' Each pass decodes one record: bytes 0-27 hold a zero-terminated name, then map, x, y and
        ' facing sit at offsets 28-31.
        For i As Integer = 0 To rawData.Length - 1 Step 32
            nameEnd = 0
            Dim str As String = ""
            Do While rawData(i + nameEnd) <> byte0 ' a 0 byte ends the name
                str = str & Chr(rawData(i + nameEnd))
                nameEnd = nameEnd + 1
                ' Caps the name at 28 bytes when no zero byte is found, so reading never runs into
                ' the map byte; a full 28-character name written by NameToBinaryArray has no
                ' terminator and relies on this cap.
                If nameEnd > 27 Then Exit Do
            Loop
            ReDim Preserve MirrorWords(x)
            With MirrorWords(x)
                .name = str
                .map = rawData(i + 28)
                .x = rawData(i + 29)
                .y = rawData(i + 30)
                .facing = rawData(i + 31)
            End With

            x += 1
        Next

        BuildDG()

        Return True 'done
    End Function
    Private Sub BuildDG()
        ' Set first so the cell writes below do not trigger the edit handler's validation and
        ' sync.
        runningUpdate = True

        Dim i As UInt16 = 0

        DataGridView1.Rows.Clear()
        Do While i < MirrorWords.Length
            DataGridView1.Rows.Add()

            With DataGridView1.Rows(i)
                .Cells(0).Value = MirrorWords(i).name
                .Cells(1).Value = MirrorWords(i).map
                .Cells(2).Value = MirrorWords(i).x
                .Cells(3).Value = MirrorWords(i).y
                .Cells(4).Value = MirrorWords(i).facing
            End With

            i += 1
        Loop

        runningUpdate = False
    End Sub
    Private Sub CloseMe()
        Close()
    End Sub
    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click
        Connect()
    End Sub

    Private Sub DataGridView1_CellValueChanged_1(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        ' Ignores changes made by BuildDG or by this handler's own reverts.
        If runningUpdate = True Then Exit Sub

        If e.RowIndex < 0 Then Exit Sub
        runningUpdate = True

        Dim theByte As Byte
        Dim value As String = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value

        ' Bad input is replaced by the stored value from MirrorWords rather than rejected.
        Select Case e.ColumnIndex
            Case 0 'name
                If String.IsNullOrEmpty(value) Then
                    DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = MirrorWords(e.RowIndex).name
                Else
                    If value.Length > 28 Or value.Length < 1 Then DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = value.Substring(0, 28)
                End If
            Case 1 'map = byte
                If Byte.TryParse(value, theByte) = False Then DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = MirrorWords(e.RowIndex).map
            Case 2
                If Byte.TryParse(value, theByte) = False Then
                    DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = MirrorWords(e.RowIndex).x
                Else
                    ' Coordinates are kept to 0-31; e.g. typing 40 restores the old x.
                    If theByte > 31 Then DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = MirrorWords(e.RowIndex).x
                End If
            Case 3
                If Byte.TryParse(value, theByte) = False Then
                    DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = MirrorWords(e.RowIndex).y
                Else
                    If theByte > 31 Then DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = MirrorWords(e.RowIndex).y
                End If
            Case 4 'facing
                If Byte.TryParse(value, theByte) = False Then
                    DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = MirrorWords(e.RowIndex).facing
                Else
                    ' Facing takes only 0-3, so 4 or more restores the stored value.
                    If theByte > 3 Then DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = MirrorWords(e.RowIndex).facing
                End If
        End Select

        'sync b/c why be stupid
        With DataGridView1.Rows(e.RowIndex)
            ' Copies the whole row, now validated, back into the record that SaveFile writes.
            MirrorWords(e.RowIndex).name = .Cells(0).Value
            MirrorWords(e.RowIndex).map = Convert.ToByte(.Cells(1).Value)
            MirrorWords(e.RowIndex).x = Convert.ToByte(.Cells(2).Value)
            MirrorWords(e.RowIndex).y = Convert.ToByte(.Cells(3).Value)
            MirrorWords(e.RowIndex).facing = Convert.ToByte(.Cells(4).Value)
        End With

        runningUpdate = False

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        SaveFile()
    End Sub
    Private Sub SaveFile()
        Dim x As UInt32 = 0
        Dim bw As System.IO.BinaryWriter
        Dim bf As System.IO.FileStream
        Dim byt As Byte
        Dim binArray() As Byte


        Try
            ' FileMode.Create overwrites the file that was opened, truncating its old contents.
            bf = New System.IO.FileStream(OpenFileDialog1.FileName, IO.FileMode.Create, IO.FileAccess.Write)
            bw = New System.IO.BinaryWriter(bf)
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & vbCrLf & ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try


        Do While x < MirrorWords.Length
            ' The 28 name bytes followed by the four single-byte fields below make the same
            ' 32-byte record that ParseData reads.
            binArray = NameToBinaryArray(MirrorWords(x).name)

            For Each byt In binArray
                bw.Write(byt)
            Next

            With MirrorWords(x)
                bw.Write(.map)
                bw.Write(.x)
                bw.Write(.y)
                bw.Write(.facing)
            End With

            x += 1
        Loop
        bw.Close()
        bf.Close()
        MessageBox.Show("Success!" & vbCrLf & OpenFileDialog1.FileName, "Success!", MessageBoxButtons.OK, MessageBoxIcon.Information)


    End Sub
    Private Function NameToBinaryArray(ByVal name As String) As Byte()
        ' An upper bound of 27 gives 28 bytes, the size of a record's name field.
        Dim binData(27) As Byte
        Dim i As UInt32 = 0
        Do While i < binData.Length
            binData(i) = byte0
            i += 1
        Loop

        ' An empty or missing name becomes 28 zero bytes, which ParseData reads back as an empty
        ' string.
        If String.IsNullOrEmpty(name) Then Return binData

        Dim charArray() As Char = name.ToCharArray

        i = 0
        Do While i < charArray.Length
            binData(i) = Convert.ToByte(Asc(charArray(i)))
            i += 1
            ' Characters past the 28th are dropped; e.g. "Ab" gives 65, 98 and then 26 zero bytes,
            ' and the first zero ends the name when it is read back.
            If i > 27 Then Exit Do
        Loop

        Return binData
    End Function

    Private Sub LockForm(Optional ByVal lock As Boolean = True)
        ' Inverted so the flag means enabled: LockForm() disables the Save button and grid, while
        ' LockForm(False) enables them.
        lock = Not lock

        btnSave.Enabled = lock
        If lock Then
            DataGridView1.ScrollBars = Windows.Forms.ScrollBars.Vertical
        Else
            DataGridView1.ScrollBars = ScrollBars.None
        End If
        DataGridView1.Enabled = lock
    End Sub

    Private Sub Form1_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Starts locked, since no file is loaded and MirrorWords is still unset.
        LockForm()
    End Sub

End Class
