' Lets the user pick a source text file, enter keywords separated by "|", and choose an output
' file, then copies each source line holding at least one keyword into that output. The query
' handler checks its inputs and refuses an output path equal to the source. It takes the source
' encoding from getFileEnCoding, passes each line through encode, then matches it.
Imports System.IO
Imports System.Text
Public Class Form1

    Private Sub browserButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles browserButton.Click

        OpenFileDialog1.Filter = "txt files (*.txt)|*.txt"
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True


        ' The chosen path is kept only in TextBox1, which queryBtn_Click reads back as the source
        ' file.
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox1.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub queryBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles queryBtn.Click
        ' The checks run in order and each one ends the handler, so the save dialog only appears
        ' once an existing source file and some keywords are given.
        If TextBox1.Text.Length = 0 Then
            MessageBox.Show("请选择文件！")
            Return
        End If

        If Not File.Exists(TextBox1.Text) Then
            MessageBox.Show("文件不存在！")
            Return
        End If

        If TextBox2.Text.Length = 0 Then
            MessageBox.Show("请输入关键词！")
            Return
        End If
        Dim fileName As String = TextBox1.Text
        Dim keywords As String = TextBox2.Text

        SaveFileDialog1.Filter = "txt files (*.txt)|*.txt"
        SaveFileDialog1.FilterIndex = 2
        SaveFileDialog1.RestoreDirectory = True
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Empty keywords, as from "a||b" or a trailing "|", are dropped.
            Dim strArray As String() = keywords.Split(New String() {"|"}, StringSplitOptions.RemoveEmptyEntries)
            Dim saveFileName As String = SaveFileDialog1.FileName
            ' The two full paths are compared ignoring case, as Windows names files.
            If String.Equals(Path.GetFullPath(saveFileName), Path.GetFullPath(TextBox1.Text), StringComparison.OrdinalIgnoreCase) Then
                MessageBox.Show("源文件不能与保存的文件相同")
                Return
            End If
            '输出打开
            Dim outFile As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(saveFileName, False) '写的文件流---写的文件,False表示重写
            If Not (outFile Is Nothing) Then
                Dim fileReader As System.IO.StreamReader = Nothing
                ' The writer is opened before this Try, so the Finally still closes it if
                ' detecting the encoding or opening the reader throws; the exception then
                ' propagates and the success message is skipped.
                Try
                    Dim encoding As System.Text.Encoding = getFileEnCoding(fileName)
                    fileReader = My.Computer.FileSystem.OpenTextFileReader(fileName, encoding)
                    Dim line = fileReader.ReadLine()
                    Do Until line Is Nothing
                        line = encode(line)
                        ' Contains is ordinal and case-sensitive, and Exit For writes a line once
                        ' however many keywords it holds; for keywords "err|warn", the line "warn:
                        ' error" yields one output line.
                        For i = 0 To strArray.Length - 1
                            If line.Contains(strArray(i)) Then
                                outFile.WriteLine(line)
                                Exit For
                            End If
                        Next
                        line = fileReader.ReadLine()
                    Loop
                Finally
                    outFile.Close()
                    If Not (fileReader Is Nothing) Then fileReader.Close()
                End Try
                MessageBox.Show("提取成功。文件：" + saveFileName)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Encodes to UTF-8 and decodes back, so the text returns unchanged except for unpaired
    ''' surrogate characters, which become U+FFFD.
    ''' </summary>
    Public Shared Function encode(ByVal str As String) As String
        Dim EncodeFrom As New UTF8Encoding(True)
        Dim bys As Byte() = EncodeFrom.GetBytes(str)
        Return EncodeFrom.GetString(bys)
    End Function
    ''' <summary>
    ''' Returns Nothing when the file is missing or its stream cannot seek; otherwise it chooses
    ''' from the first four bytes.
    ''' </summary>
    Public Function getFileEnCoding(ByVal filePath As String) As System.Text.Encoding
        Dim encoding As System.Text.Encoding = Nothing

        If System.IO.File.Exists(filePath) Then
            Dim fs As System.IO.FileStream = New System.IO.FileStream(filePath, System.IO.FileMode.Open, System.IO.FileAccess.Read)

            If fs.CanSeek Then
                Dim bs As Byte() = New Byte(4) {}
                fs.Read(bs, 0, 4)

                ' Each mark tested here (UTF-8, UTF-16 little- and big-endian, UTF-32 big-endian)
                ' maps to Encoding.Unicode; a file starting FF FE does, while one starting with
                ' plain ASCII text gets Encoding.Default.
                If (bs(0) = &HEF And bs(1) = &HBB And bs(2) = &HBF) Or (bs(0) = &HFF And bs(1) = &HFE) Or (bs(0) = &HFE And bs(1) = &HFF) Or (bs(0) = 0 And bs(1) = 0 And bs(2) = &HFE And bs(3) = &HFF) Then
                    encoding = System.Text.Encoding.Unicode
                Else
                    encoding = System.Text.Encoding.Default
                End If
            End If

            fs.Close()
        End If

        Return encoding
    End Function

End Class
