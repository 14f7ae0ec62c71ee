' Lists the geocaches of a GPX file in a grid, one row per wpt element. Each row shows a type
' icon, code, name, owner, difficulty and terrain stars, a count of image files in the output
' folder, and two yes/no icons for attributes and read status. ShowList stores the file and
' folder, arms the timer and opens the dialog; the first tick streams the file into rows. Three
' image helpers turn a value into a file name, cached in a local folder after the first download.
' The text box filters rows, and window bounds and column widths are kept between sessions.
Option Compare Text
Imports System.IO
Imports System.Xml
Imports System.Drawing
Public Class CacheListForm

    ''' <summary>
    ''' Set by ShowList and read by the timer tick, which does the parsing.
    ''' </summary>
    Private gpxFile As String
    ''' <summary>
    ''' File names are appended to this directly, so it is expected to end with a path separator.
    ''' </summary>
    Private outDir As String

    Private Sub CacheListForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Dim wid As Integer, column As DataGridViewColumn

        ' Width acts as the marker that a previous close saved the layout; on first run the
        ' designer layout is kept.
        If GetSetting(registryApp, "CacheListForm", "Width", "") <> "" Then

            Me.Left = Val(GetSetting(registryApp, "CacheListForm", "Left", ""))
            Me.Top = Val(GetSetting(registryApp, "CacheListForm", "Top", ""))
            Me.Width = Val(GetSetting(registryApp, "CacheListForm", "Width", ""))
            Me.Height = Val(GetSetting(registryApp, "CacheListForm", "Height", ""))

            ' Widths are keyed by column name; a missing key gives Val("") = 0, which the check
            ' below skips.
            For Each column In DataGridView1.Columns
                wid = Val(GetSetting(registryApp, "CacheListForm", "Col" + column.Name, ""))
                If wid > 0 Then
                    column.Width = wid
                End If
            Next

        End If
    End Sub

    Private Sub CacheListForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing

        Dim column As DataGridViewColumn

        ' Saves the same keys that CacheListForm_Load reads back.
        SaveSetting(registryApp, "CacheListForm", "Left", Me.Left.ToString)
        SaveSetting(registryApp, "CacheListForm", "Top", Me.Top.ToString)
        SaveSetting(registryApp, "CacheListForm", "Width", Me.Width.ToString)
        SaveSetting(registryApp, "CacheListForm", "Height", Me.Height.ToString)
        For Each column In DataGridView1.Columns
            SaveSetting(registryApp, "CacheListForm", "Col" + column.Name, column.Width.ToString)
        Next

    End Sub

    ''' <summary>
    ''' ShowDialog blocks until the form closes, so loading is left to the timer, which fires once
    ''' the dialog's message loop is running.
    ''' </summary>
    Public Sub ShowList(ByVal filename As String, ByVal outputDir As String)
        Me.Text = Path.GetFileName(filename)
        gpxFile = filename
        outDir = outputDir
        Timer1.Enabled = True
        ShowDialog()
    End Sub

    Private Sub CacheListForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If

    End Sub

    Private Sub DataGridView1_CellMouseDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDoubleClick
        ' Column 1 holds the cache code that is appended to the URL. A header (row -1) opens nothing.
        If e.RowIndex >= 0 Then System.Diagnostics.Process.Start("http://coord.info/" + DataGridView1.SelectedRows(0).Cells(1).Value)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick

        Dim row As DataGridViewRow, reader As XmlReader, settings As XmlReaderSettings, inWpt As Boolean = False
        Dim found As Boolean, numImages As Integer, img As Image, cacheListFile As String
        Dim counter As Integer = 0, cacheReadList As String

        ' Disabling first makes the load run once per ShowList, not on every interval.
        Timer1.Enabled = False
        ' The filter is off during loading and is turned back on once every row is in.
        TextBox1.Enabled = False
        Me.Cursor = Cursors.WaitCursor

        cacheListFile = (Me.outDir + "cachelist.dat")
        cacheReadList = ""
        ' Without the list file, the string stays empty and every cache is shown as not read.
        If File.Exists(cacheListFile) Then
            cacheReadList = File.ReadAllText(cacheListFile)
        End If

        settings = New XmlReaderSettings
        ' Fragment conformance and CheckCharacters off let the reader accept input that a strict
        ' document check would reject.
        settings.ConformanceLevel = ConformanceLevel.Fragment
        settings.IgnoreWhitespace = True
        settings.IgnoreComments = True
        settings.CheckCharacters = False

        reader = XmlReader.Create(gpxFile, settings)

        Try
            While reader.Read()
                ' A row is built at each wpt start tag but only added to the grid at the matching
                ' end tag.
                If LCase(reader.Name) = "wpt" And reader.NodeType = XmlNodeType.Element Then
                    row = New DataGridViewRow
                    row.CreateCells(Me.DataGridView1)
                    inWpt = True
                    found = False
                ElseIf LCase(reader.Name) = "name" And inWpt Then
                    row.Cells(1).Value = reader.ReadString()
                ElseIf LCase(reader.Name) = "groundspeak:name" And inWpt Then
                    row.Cells(2).Value = reader.ReadString()
                ElseIf LCase(reader.Name) = "groundspeak:logs" And inWpt Then
                    ' Logs and travel bugs hold their own name-like elements; clearing inWpt keeps
                    ' them from overwriting the cache's cells until the wpt end tag.
                    inWpt = False
                ElseIf LCase(reader.Name) = "groundspeak:travelbugs" And inWpt Then
                    inWpt = False
                ElseIf LCase(reader.Name) = "wpt" And reader.NodeType = XmlNodeType.EndElement Then
                    ' Files named after the cache code plus "_" are counted as images, except
                    ' code_Attributes.jpg, which sets found. Example: GC1_Attributes.jpg and
                    ' GC1_1.jpg give count 1 and found True.
                    ' A GPX that was not processed yet has no output folder, and so no files.
                    Dim files() As String = If(Directory.Exists(Me.outDir), Directory.GetFiles(Me.outDir, row.Cells(1).Value + "_*"), New String() {})
                    numImages = 0
                    For Each imageFile As String In files
                        If Path.GetFileName(imageFile) <> row.Cells(1).Value + "_Attributes.jpg" Then
                            numImages = numImages + 1
                        Else
                            found = True
                        End If
                    Next
                    If numImages > 0 Then
                        row.Cells(6).Value = numImages.ToString
                    End If
                    row.Cells(7).Value = GetYesNoImage(found)
                    ' The cache counts as read when its code is a whole line of the list file.
                    ' Option Compare Text makes the match case-insensitive.
                    row.Cells(8).Value = GetYesNoImage(InStr(vbCrLf & cacheReadList, vbCrLf & row.Cells(1).Value & vbCrLf) > 0)
                    ' Cleared so that elements between waypoints are ignored.
                    inWpt = False
                    DataGridView1.Rows.Add(row)
                    counter = counter + 1

                    ' True only at multiples of 50, for example 100 / 50 = 2 = Int(2); repainting
                    ' then keeps the grid updating, since parsing runs on the UI thread.
                    If counter / 50 = Int(counter / 50) Then
                        DataGridView1.Refresh()
                    End If

                ElseIf LCase(reader.Name) = "type" And inWpt Then
                    img = GetCacheImage(reader.ReadString)
                    If img IsNot Nothing Then
                        row.Cells(0).Value = img
                    End If

                ElseIf LCase(reader.Name) = "desc" And inWpt Then
                    row.Cells(2).Value = reader.ReadString
                ElseIf LCase(reader.Name) = "groundspeak:owner" And inWpt Then
                    row.Cells(3).Value = reader.ReadString
                ElseIf LCase(reader.Name) = "groundspeak:difficulty" And inWpt Then
                    img = GetStarImage(reader.ReadString)
                    If img IsNot Nothing Then
                        row.Cells(4).Value = img
                    End If
                ElseIf LCase(reader.Name) = "groundspeak:terrain" And inWpt Then
                    img = GetStarImage(reader.ReadString)
                    If img IsNot Nothing Then
                        row.Cells(5).Value = img
                    End If
                End If
            End While

        Catch ex As Exception
            ' On a parse error the rows added so far stay in the grid.
            MsgBox(rpl(My.Resources.Message1035, ex.Message), MsgBoxStyle.Exclamation)
        Finally
            ' Runs on success and failure, so the file is released either way.
            reader.Close()
        End Try

        Me.Cursor = Cursors.Arrow
        TextBox1.Enabled = True
        TextBox1.Focus()

    End Sub

    ''' <summary>
    ''' Option Compare Text makes these type comparisons case-insensitive; any type not listed gets
    ''' 1.gif.
    ''' </summary>
    Private Function GetCacheImage(ByVal type As String) As Image

        ' Under Mono, setting ImageLocation starts an asynchronous load unless WaitOnLoad is set.
        Dim imBox As New PictureBox With {.WaitOnLoad = True}, filename As String, attDir As String

        If type = "Geocache|Traditional Cache" Then
            filename = "2.gif"
        ElseIf type = "Geocache|Multi-cache" Then
            filename = "3.gif"
        ElseIf type = "Geocache|Virtual Cache" Then
            filename = "4.gif"
        ElseIf type = "Geocache|Letterbox Hybrid" Then
            filename = "5.gif"
        ElseIf type = "Geocache|Event Cache" Then
            filename = "6.gif"
        ElseIf type = "Geocache|Unknown Cache" Then
            filename = "8.gif"
        ElseIf type = "Geocache|Webcam Cache" Then
            filename = "11.gif"
        ElseIf type = "Geocache|Cache In Trash Out Event" Then
            filename = "13.gif"
        ElseIf type = "Geocache|Mega-Event Cache" Then
            filename = "453.gif"
        ElseIf type = "Geocache|Earthcache" Then
            filename = "earthcache.gif"
        ElseIf type = "Geocache|Wherigo Cache" Then
            filename = "1858.gif"
        Else
            filename = "1.gif"
        End If

        ' Images are kept in a per-user folder, created here if absent, so each one is downloaded
        ' only once.
        attDir = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\GC_Attributes\"
        If Not System.IO.Directory.Exists(attDir) Then
            MkDir(attDir)
        End If

        ' The first use downloads the image and saves it to the folder; later calls load the saved
        ' file. Any failure returns Nothing, and the type, difficulty and terrain callers then
        ' leave their cell unset.
        Try
            If Not System.IO.File.Exists(attDir + filename) Then
                imBox.ImageLocation = "http://www.geocaching.com/images/wpttypes/sm/" + filename
                imBox.Load()
                imBox.Image.Save(Path.GetFullPath(attDir + filename))
            Else
                imBox.Load(Path.GetFullPath(attDir + filename))
            End If
            Return imBox.Image
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Fetches the star image for a difficulty or terrain value, with the same cache-then-download
    ''' steps as GetCacheImage.
    ''' </summary>
    Private Function GetStarImage(ByVal value As String) As Image

        ' Under Mono, setting ImageLocation starts an asynchronous load unless WaitOnLoad is set.
        Dim imBox As New PictureBox With {.WaitOnLoad = True}, filename As String, attDir As String

        ' The dot becomes an underscore, for example "1.5" gives stars1_5.gif and "2" gives
        ' stars2.gif.
        filename = "stars" + Replace(value, ".", "_") + ".gif"

        attDir = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\GC_Attributes\"
        If Not System.IO.Directory.Exists(attDir) Then
            MkDir(attDir)
        End If

        Try
            If Not System.IO.File.Exists(attDir + filename) Then
                imBox.ImageLocation = "http://www.geocaching.com/images/stars/" + filename
                imBox.Load()
                imBox.Image.Save(Path.GetFullPath(attDir + filename))
            Else
                imBox.Load(Path.GetFullPath(attDir + filename))
            End If
            Return imBox.Image
        Catch ex As Exception
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Maps a flag to the image for column 7 or 8, with the same caching as the other helpers; the
    ''' result is stored even when it is Nothing.
    ''' </summary>
    Private Function GetYesNoImage(ByVal value As Boolean) As Image

        ' Under Mono, setting ImageLocation starts an asynchronous load unless WaitOnLoad is set.
        Dim imBox As New PictureBox With {.WaitOnLoad = True}, filename As String, attDir As String

        ' True gives 23.png, False gives 22.png.
        If value = True Then
            filename = "23.png"
        Else
            filename = "22.png"
        End If

        attDir = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\GC_Attributes\"
        If Not System.IO.Directory.Exists(attDir) Then
            MkDir(attDir)
        End If

        Try
            If Not System.IO.File.Exists(attDir + filename) Then
                imBox.ImageLocation = "http://www.geocaching.com/images/logtypes/" + filename
                imBox.Load()
                imBox.Image.Save(Path.GetFullPath(attDir + filename))
            Else
                imBox.Load(Path.GetFullPath(attDir + filename))
            End If
            Return imBox.Image
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Every keystroke re-checks all rows against the current filter text.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox1.TextChanged
        For Each row As Object In DataGridView1.Rows
            SetRowVisibility(row)
        Next
    End Sub

    Private Sub SetRowVisibility(ByVal row As DataGridViewRow)

        ' A filter made only of spaces counts as empty and shows every row.
        If Trim(TextBox1.Text) = "" Then
            row.Visible = True
        Else
            ' InStr returns a 1-based position or 0, and an Or of non-negative numbers is non-zero
            ' when any of them is, so the row shows if the code, name or owner contains the text.
            ' For example, 0 Or 3 Or 0 = 3, which becomes True.
            row.Visible = InStr(row.Cells(1).Value, TextBox1.Text, CompareMethod.Text) Or InStr(row.Cells(2).Value, TextBox1.Text, CompareMethod.Text) Or InStr(row.Cells(3).Value, TextBox1.Text, CompareMethod.Text)
        End If

    End Sub

End Class
