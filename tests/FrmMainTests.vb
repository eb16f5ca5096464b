' One X display serves all the forms: the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives frmMain as a user does: Show, then PerformClick on its buttons, with a timer answering the
''' open dialog and the message boxes.
''' </summary>
Public Class FrmMainTests
    ''' <summary>
    ''' The file's first day. The chosen period, the expected dates and the graph's x values are all
    ''' counted from it.
    ''' </summary>
    Private Shared ReadOnly FirstDay As Date = #3/1/2009#
    ''' <summary>
    ''' Folder where the tests look for the files the buttons write (DailyVol.txt, DailyVol.csv,
    ''' AADT.txt).
    ''' </summary>
    Private Shared ReadOnly DataFolder As String = Path.Combine(Application.StartupPath, "Data")
    ''' <summary>
    ''' Caption of the last dialog that Answer clicked. It is shared by all tests, so checking it
    ''' only means something right after the click that should have raised that dialog.
    ''' </summary>
    Private Shared dialogCaption As String

    ''' <summary>
    ''' Writes a *.days file: stations 501-1, 502-5 and 503-3, ten days from FirstDay, each day
    ''' 1000 * (station index + 1) + day, but day 4 of 503-3 stored as -1.
    ''' </summary>
    Private Shared Function WriteDays(Optional header As Integer = 567892003) As String
        ' Three stations by ten days. For example, station index 1 (502-5) on day 4 holds 1000 * 2
        ' + 4 = 2004.
        Dim days(2, 9) As Integer
        For station As Integer = 0 To 2
            For day As Integer = 0 To 9
                days(station, day) = 1000 * (station + 1) + day
            Next
        Next
        ' The one missing reading: 503-3 on day 4, the middle of the period that ReadyForm picks.
        days(2, 4) = -1
        Dim fileName As String = Path.Combine(Path.GetTempPath(), "test.days")
        ' The old file is removed so the new one holds only what is written below. File.Delete
        ' raises no error when the file is absent.
        File.Delete(fileName)
        Dim fileNumber As Integer = FreeFile()
        FileOpen(fileNumber, fileName, OpenMode.Binary, OpenAccess.Write)
        ' Header layout: an Integer (4 bytes), the first and last day as Dates (8 bytes each),
        ' then the station count and day count as Shorts.
        FilePut(fileNumber, header)
        FilePut(fileNumber, FirstDay)
        FilePut(fileNumber, FirstDay.AddDays(9))
        FilePut(fileNumber, CShort(3))
        FilePut(fileNumber, CShort(10))
        ' Station numbers and their Short values. frmMain lists each pair as a name such as
        ' "501-1".
        FilePut(fileNumber, New Integer() {501, 502, 503})
        FilePut(fileNumber, New Short() {1, 5, 3})
        ' The 30 day values follow 42 bytes of header (4 + 8 + 8 + 2 + 2 + 12 + 6).
        FilePut(fileNumber, days)
        FileClose(fileNumber)
        Return fileName
    End Function

    ''' <summary>
    ''' Searches all nested controls. Under each parent, matches inside a child's subtree are listed
    ''' before the parent's own matching children, so First and FirstOrDefault favour deeper
    ''' matches.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(parent As Control) As IEnumerable(Of T)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) Find(Of T)(c)).Concat(parent.Controls.OfType(Of T))
    End Function

    ''' <summary>
    ''' Answers the next dialog that has the button: types fileName into the open dialog's file
    ''' name box when one is given, keeps the dialog's caption and clicks the button.
    ''' </summary>
    Private Shared Sub Answer(button As String, Optional fileName As String = Nothing)
        ' A Windows Forms timer ticks on the UI thread and keeps ticking while PerformClick waits
        ' inside the modal loop of a dialog or message box. So each answer must be armed before
        ' the click that shows its dialog.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each dialog As Form In Application.OpenForms
                    ' Removing "&" lets a caption with an access key, such as "&Open", match
                    ' "Open".
                    Dim target As Button = Find(Of Button)(dialog).FirstOrDefault(Function(b) b.Text.Replace("&", "") = button)
                    If target Is Nothing Then Continue For
                    ' The timer is stopped before clicking so a later tick cannot act on the next
                    ' dialog. A timer that never finds its button keeps ticking.
                    timer.Dispose()
                    If fileName IsNot Nothing Then
                        ' The editable combo box is taken as the file name box. First throws if
                        ' the dialog has none.
                        Find(Of ComboBox)(dialog).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                    End If
                    ' Read before the click, because the click closes the dialog.
                    dialogCaption = dialog.Text
                    target.PerformClick()
                    Exit Sub
                Next
            End Sub
        timer.Start()
    End Sub

    Private Shared Function LoadedForm(fileName As String) As frmMain
        Dim form As New frmMain
        form.Show()
        ' Armed before the click, because PerformClick returns only after the open dialog has
        ' closed.
        Answer("Open", fileName)
        form.btnLoadData.PerformClick()
        Return form
    End Function

    ''' <summary>
    ''' The file loaded, 502-5 and 503-3 checked (not the first two, so checked order must pick the
    ''' columns) and the days 2 to 6 of the file as the period.
    ''' </summary>
    Private Shared Function ReadyForm() As frmMain
        Dim form As frmMain = LoadedForm(WriteDays())
        form.ckListSta.SetItemChecked(1, True)
        form.ckListSta.SetItemChecked(2, True)
        ' Days 2 to 6 are 3/3/2009 to 3/7/2009: five days, with the missing day 4 in the middle.
        form.DatePickerStart.Value = FirstDay.AddDays(2)
        form.DatePickerEnd.Value = FirstDay.AddDays(6)
        Return form
    End Function

    Private Shared Function ExpectedRows() As String()
        ' The header row plus days 2 to 6. For example, day 4 gives "3/5/2009,2004,0": the stored
        ' -1 of 503-3 is expected as 0.
        Return {"Date,502-5,503-3"}.Concat(Enumerable.Range(2, 5).Select(
            Function(day) FirstDay.AddDays(day).ToString("M/d/yyyy") & "," & (2000 + day) & "," & If(day = 4, 0, 3000 + day))).ToArray
    End Function

    <Fact>
    Public Sub StartOpensTheMainWindow()
        ' Starts the built program as a separate mono process. Its Data folder appearing is taken
        ' as the sign that it started.
        Dim program As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ShortCountReader.exe")
        Dim folder As String = Path.Combine(Path.GetDirectoryName(program), "Data")
        ' Deleted first so that a folder left by an earlier run cannot pass the check.
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Using running As Process = Process.Start(New ProcessStartInfo("mono", """" & program & """") With {.UseShellExecute = False})
            Dim waited As Integer = 0
            ' Polls every 200 ms and stops after about 30 seconds, or sooner if the process ends.
            Do Until Directory.Exists(folder) OrElse running.HasExited OrElse waited > 30000
                Threading.Thread.Sleep(200)
                waited += 200
            Loop
            Assert.True(Directory.Exists(folder))
            ' A process that has exited fails the test even if it created the folder.
            Assert.False(running.HasExited)
            running.Kill()
        End Using
    End Sub

    <Fact>
    Public Sub LoadDataListsStationsAndPeriod()
        Dim fileName As String = WriteDays()
        Using form As frmMain = LoadedForm(fileName)
            Assert.Equal(fileName, form.txtFilename.Text)
            ' Each name joins a station number and its Short value from the file: 501 and 1 give
            ' "501-1".
            Assert.Equal({"501-1", "502-5", "503-3"}, form.ckListSta.Items.Cast(Of String))
            Assert.Equal(FirstDay, form.DatePickerStart.Value.Date)
            Assert.Equal(FirstDay.AddDays(9), form.DatePickerEnd.Value.Date)
        End Using
    End Sub

    <Fact>
    Public Sub LoadErrorsAndDataReady()
        Using form As New frmMain
            form.Show()
            ' Returns -1 while no file is loaded.
            Assert.Equal(-1, form.dataReady())
            ' Cancel on the open dialog leaves the file name empty.
            Answer("Cancel")
            form.btnLoadData.PerformClick()
            Assert.Equal("", form.txtFilename.Text)

            ' A header other than WriteDays' default brings up a message captioned "Short Count
            ' Reader", which the OK answer closes, and nothing is loaded.
            Answer("Open", WriteDays(header:=1234))
            Answer("OK")
            form.btnLoadData.PerformClick()
            Assert.Equal("Short Count Reader", dialogCaption)
            Assert.Equal("", form.txtFilename.Text)
            Assert.Equal(-1, form.dataReady())

            ' Cut inside dayTable: the read throws once the header has passed.
            Dim cut As String = WriteDays()
            ' The first 60 bytes keep the 42-byte header and 18 bytes of day values, so the read
            ' fails partway through the table.
            File.WriteAllBytes(cut, File.ReadAllBytes(cut).Take(60).ToArray)
            Answer("Open", cut)
            Answer("OK")
            form.btnLoadData.PerformClick()
            Assert.Equal("File Error", dialogCaption)
            Assert.Equal(-1, form.dataReady())
            ' This exclusive open succeeds only if the failed read closed its file; a handle left
            ' open would make it throw.
            File.Open(cut, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Dispose()

            Answer("Open", WriteDays())
            form.btnLoadData.PerformClick()
            ' Returns -2 when data is loaded but no station is checked.
            Assert.Equal(-2, form.dataReady())
            form.ckListSta.SetItemChecked(0, True)
            form.DatePickerStart.Value = FirstDay.AddDays(5)
            ' A start day after the end day gives -3.
            form.DatePickerEnd.Value = FirstDay.AddDays(4)
            Assert.Equal(-3, form.dataReady())
            ' Returns 0 once start equals end, so a one-day period is accepted.
            form.DatePickerEnd.Value = FirstDay.AddDays(5)
            Assert.Equal(0, form.dataReady())
        End Using
    End Sub

    <Fact>
    Public Sub CsvNotepadWritesDailyVolTxt()
        Using form As frmMain = ReadyForm()
            ' The click writes DailyVol.txt, which is read after the form is disposed.
            form.btnCSV.PerformClick()
        End Using
        Assert.Equal(ExpectedRows(), File.ReadAllLines(Path.Combine(DataFolder, "DailyVol.txt")))
    End Sub

    <Fact>
    Public Sub CsvExcelWritesDailyVolCsv()
        Using form As frmMain = ReadyForm()
            ' Mono cannot open a document with its registered program; Windows can.
            Try
                form.btnExcel.PerformClick()
            Catch ex As ComponentModel.Win32Exception
            End Try
        End Using
        Assert.Equal(ExpectedRows(), File.ReadAllLines(Path.Combine(DataFolder, "DailyVol.csv")))
    End Sub

    <Fact>
    Public Sub AverageLeavesOutMissingDays()
        Using form As frmMain = ReadyForm()
            form.btnAverage.PerformClick()
        End Using
        ' 502-5 averages 2002 to 2006 as 2004 over 5 days. 503-3 averages 3002, 3003, 3005 and
        ' 3006 as 12016 / 4 = 3004 over 4 days, because the -1 day is left out rather than counted
        ' as 0 (which would give 2403.2).
        Assert.Equal({"Period: 3/3/2009 - 3/7/2009", "Station,AADT,ValidDays", "502-5,2004,5", "503-3,3004,4"},
                     File.ReadAllLines(Path.Combine(DataFolder, "AADT.txt")))
    End Sub

    <Fact>
    Public Sub GraphPlotsCheckedStations()
        Using form As frmMain = ReadyForm()
            form.btnGraph.PerformClick()
            ' Single fails unless the click opened exactly one graph window.
            Using graph As frmGraph = Application.OpenForms.OfType(Of frmGraph).Single
                Dim series = graph.TChart1.Chart.Series
                ' The series follow the checked stations in list order.
                Assert.Equal({"502-5", "503-3"}, series.Select(Function(s) s.Title))
                ' The x values are the OLE Automation dates of days 2 to 6, so the missing day
                ' still has a point.
                Assert.Equal(Enumerable.Range(2, 5).Select(Function(day) FirstDay.AddDays(day).ToOADate), series(1).XValues)
                Assert.Equal({2002.0, 2003, 2004, 2005, 2006}, series(0).YValues)
                ' The stored -1 on day 4 is plotted as 0.
                Assert.Equal({3002.0, 3003, 0, 3005, 3006}, series(1).YValues)
            End Using
        End Using
    End Sub
End Class
