' Loads a binary daily traffic volume file into the shared defines fields, lets the user check
' stations and pick a date range, and turns that selection into a text table, a CSV file, a line
' chart or a per-station average. Each output first calls dataReady, which needs a loaded file, at
' least one checked station and an end date no earlier than the start date. Every output turns the
' picked dates into day offsets from defines.beginOfYear and reads defines.dayTable by each
' station's position in the checked list. A value of -1 in dayTable is written or plotted as 0 and
' left out of averages.
Imports System.IO

Public Class frmMain
    ''' <summary>
    ''' Shared between readBinaryData, which sets it, and btnLoadData_Click, which reads it. It is
    ''' True after the dialog is cancelled or the header check fails.
    ''' </summary>
    Dim readingErr As Boolean
    ''' <summary>
    ''' readBinaryData sets readingErr when the dialog is cancelled or the header is wrong. When a read
    ''' throws, the file is closed here. Either way, clearing txtFilename makes dataReady return -1,
    ''' which blocks the exports.
    ''' </summary>
    Private Sub btnLoadData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadData.Click
        Dim stationNum As Integer
        Try
            readBinaryData()
        Catch ex As Exception
            ' With no arguments FileClose closes every file opened through FileOpen, including the
            ' one a failed FileGet left open.
            FileClose()
            txtFilename.Text = ""
            MessageBox.Show(ex.Message, "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        If readingErr = True Then
            txtFilename.Text = ""
            Exit Sub
        End If
        ' The list is rebuilt on each load, so item position N is row N of the new dayTable, which
        ' the outputs rely on when they use CheckedIndices.
        ckListSta.Items.Clear()
        For stationNum = 0 To defines.stationCount - 1
            ckListSta.Items.Add(defines.stationNumList(stationNum).ToString + "-" + defines.stationDirList(stationNum).ToString)
        Next
        ' Bounds the pickers to the span read from the file, then selects the whole span by
        ' default.
        DatePickerStart.MinDate = defines.beginOfYear
        DatePickerEnd.MaxDate = defines.endOfYear
        DatePickerStart.Value = defines.beginOfYear
        DatePickerEnd.Value = defines.endOfYear
    End Sub
    Private Sub readBinaryData()
        Dim flagNum As Integer
        Dim FileName As String '*.days

        ' Reset on every call so a failure from an earlier load does not block this one.
        readingErr = False
        OpenFileDialog1.Title = "Select a Daily Traffic Volume Data File (*.days)."
        OpenFileDialog1.Filter = "Data files (*.days)|*.days"
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            FileName = OpenFileDialog1.FileName
            ' The box is filled before the header is checked; the caller clears it again if
            ' reading fails.
            txtFilename.Text = OpenFileDialog1.FileName
        Else
            readingErr = True
            Exit Sub
        End If
        ' FreeFile returns the next unused file number for the FileOpen family of calls.
        Dim FileNumber As Integer = FreeFile()
        FileOpen(FileNumber, FileName, OpenMode.Binary, OpenAccess.Read)
        FileGet(FileNumber, flagNum)

        ' The first Integer in the file must equal this fixed value, or nothing else is read.
        If flagNum <> 567892003 Then
            FileClose(FileNumber)
            MessageBox.Show("Could not recognize the data. Please try another file. ", "Short Count Reader", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            readingErr = True
            Exit Sub
        Else
            readingErr = False
        End If
        ' Fields are read in the order they sit in the file, so reordering any FileGet here shifts
        ' every field after it.
        FileGet(FileNumber, defines.beginOfYear)
        FileGet(FileNumber, defines.endOfYear)
        FileGet(FileNumber, defines.stationCount)
        FileGet(FileNumber, defines.numberOfDaysInYear)
        ' ReDim sets the size before the array FileGet, so exactly stationCount elements are read.
        ' A count of 0 gives upper bound -1, which is an empty array.
        ReDim defines.stationNumList(defines.stationCount - 1)
        FileGet(FileNumber, defines.stationNumList)
        ReDim defines.stationDirList(defines.stationCount - 1)
        FileGet(FileNumber, defines.stationDirList)
        ' Rows are stations in list order, columns are day offsets from beginOfYear.
        ReDim defines.dayTable(defines.stationCount - 1, defines.numberOfDaysInYear - 1)
        FileGet(FileNumber, defines.dayTable)
        FileClose(FileNumber)
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The export handlers write into this folder and do not create it themselves.
        If Directory.Exists(Application.StartupPath + "\Data") = False Then
            Directory.CreateDirectory(Application.StartupPath + "\Data")
        End If
    End Sub


    Private Sub btnCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCSV.Click
        Select Case dataReady()
            Case -1
                MessageBox.Show("Data file was not loaded.")
                Exit Sub
            Case -2
                MessageBox.Show("At least one station must be selected.")
                Exit Sub
            Case -3
                MessageBox.Show("End Date cannot be earler than Start Date.")
                Exit Sub
        End Select

        Dim StartDate As DateTime
        Dim EndDate As DateTime
        Dim startday As Integer
        Dim endday As Integer
        Dim visitDate As DateTime
        Dim messageBuff As String
        Dim dayOffset As Integer
        Dim index As Integer
        Dim stationIndex As Integer

        ' This StreamWriter constructor replaces any existing DailyVol.txt, so each export
        ' overwrites the previous one.
        Dim fileWriter As New StreamWriter(Application.StartupPath + "\Data\DailyVol.txt")
        fileWriter.Write("Date")
        ' Column headers come from CheckedItems and the values below come from CheckedIndices;
        ' both follow the same checked order, so headers and columns line up.
        For index = 0 To ckListSta.CheckedItems.Count - 1
            fileWriter.Write("," & ckListSta.CheckedItems(index))
        Next
        fileWriter.WriteLine()
        StartDate = DatePickerStart.Value
        ' Days truncates whole days. With beginOfYear on Jan 1 and a start date of Jan 3, startday
        ' is 2, which is the third column of dayTable.
        startday = StartDate.Subtract(defines.beginOfYear).Days
        EndDate = DatePickerEnd.Value
        endday = EndDate.Subtract(defines.beginOfYear).Days
        ' Both startday and endday are included.
        For dayOffset = startday To endday
            visitDate = defines.beginOfYear.AddDays(dayOffset)
            fileWriter.Write(visitDate.ToString("M/d/yyyy"))
            For index = 0 To ckListSta.CheckedIndices.Count - 1
                stationIndex = ckListSta.CheckedIndices(index)
                ' A stored -1 is written as 0, so it cannot be told apart from a real zero count
                ' in the output.
                If defines.dayTable(stationIndex, dayOffset) = -1 Then
                    messageBuff = ",0"
                Else
                    messageBuff = "," + defines.dayTable(stationIndex, dayOffset).ToString
                End If
                fileWriter.Write(messageBuff)
            Next
            fileWriter.WriteLine()
        Next
        fileWriter.Close()
        Dim fileName As String
        fileName = Application.StartupPath + "\Data\DailyVol.txt"
        ' The table is opened in an external editor process; the handler does not wait for it to
        ' exit.
        Dim process As New Process
        process.StartInfo.FileName = "Notepad.exe"
        process.StartInfo.Arguments = fileName
        process.Start()

    End Sub

    Private Sub btnExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcel.Click
        Select Case dataReady()
            Case -1
                MessageBox.Show("Data file was not loaded.")
                Exit Sub
            Case -2
                MessageBox.Show("At least one station must be selected.")
                Exit Sub
            Case -3
                MessageBox.Show("End Date cannot be earler than Start Date.")
                Exit Sub
        End Select

        Dim StartDate As DateTime
        Dim EndDate As DateTime
        Dim startday As Integer
        Dim endday As Integer
        Dim visitDate As DateTime
        Dim fileName As String
        Dim messageBuff As String
        Dim index As Integer
        Dim dayOffset As Integer
        Dim stationIndex As Integer

        ' Writes the same table as btnCSV_Click, but to DailyVol.csv, which is then opened by its
        ' file association.
        Dim fileWriter As New StreamWriter(Application.StartupPath + "\Data\DailyVol.csv")

        fileWriter.Write("Date")
        For index = 0 To ckListSta.CheckedItems.Count - 1
            fileWriter.Write("," & ckListSta.CheckedItems(index))
        Next
        fileWriter.WriteLine()

        StartDate = DatePickerStart.Value
        startday = StartDate.Subtract(defines.beginOfYear).Days
        EndDate = DatePickerEnd.Value
        endday = EndDate.Subtract(defines.beginOfYear).Days

        For dayOffset = startday To endday
            visitDate = defines.beginOfYear.AddDays(dayOffset)
            fileWriter.Write(visitDate.ToString("M/d/yyyy"))
            For index = 0 To ckListSta.CheckedIndices.Count - 1
                stationIndex = ckListSta.CheckedIndices(index)
                If defines.dayTable(stationIndex, dayOffset) = -1 Then
                    messageBuff = ",0"
                Else
                    messageBuff = "," + defines.dayTable(stationIndex, dayOffset).ToString
                End If
                fileWriter.Write(messageBuff)
            Next
            fileWriter.WriteLine()
        Next
        fileWriter.Close()
        fileName = Application.StartupPath + "\Data\DailyVol.csv"
        System.Diagnostics.Process.Start(fileName)

    End Sub

    Private Sub btnGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGraph.Click
        Select Case dataReady()
            Case -1
                MessageBox.Show("Data file was not loaded.")
                Exit Sub
            Case -2
                MessageBox.Show("At least one station must be selected.")
                Exit Sub
            Case -3
                MessageBox.Show("End Date cannot be earler than Start Date.")
                Exit Sub
        End Select

        Dim frmGraph As New frmGraph
        frmGraph.TChart1.Chart.Series.Clear()
        frmGraph.TChart1.Legend.LegendStyle = Steema.TeeChart.LegendStyles.Series
        frmGraph.TChart1.Legend.Alignment = Steema.TeeChart.LegendAlignments.Bottom
        frmGraph.TChart1.Axes.Left.Automatic = True
        frmGraph.TChart1.Chart.Aspect.View3D = False
        frmGraph.TChart1.Axes.Left.Title.Caption = "Volume"
        frmGraph.TChart1.Axes.Bottom.Title.Caption = "Date"
        frmGraph.TChart1.Axes.Bottom.Labels.DateTimeFormat = "M/d"
        frmGraph.TChart1.Legend.CheckBoxes = True
        frmGraph.TChart1.Chart.Header.Text = "Daily Volume"

        ' There are six colours, which is why at most six stations are charted below.
        Dim arrLineColors(5) As System.Drawing.Color
        arrLineColors(0) = Color.BlueViolet
        arrLineColors(1) = Color.Blue
        arrLineColors(2) = Color.Coral
        arrLineColors(3) = Color.Cyan
        arrLineColors(4) = Color.Green
        arrLineColors(5) = Color.HotPink

        Dim index As Integer
        Dim dayOffset As Integer
        ' Sized for every checked station, but only the first selectedStationCount entries are
        ' filled.
        Dim seriesBuff(ckListSta.CheckedItems.Count - 1) As Steema.TeeChart.Styles.FastLine
        Dim selectedStationCount As Integer
        ' With eight stations checked, only the first six in checked order get a series; the other
        ' two are not drawn.
        If ckListSta.CheckedItems.Count > 6 Then
            selectedStationCount = 6
        Else
            selectedStationCount = ckListSta.CheckedItems.Count
        End If
        For index = 0 To selectedStationCount - 1
            ' Building a series with the chart as its parent adds it to the chart. Because the
            ' series were cleared earlier, Series(index) is the same object as seriesBuff(index).
            seriesBuff(index) = New Steema.TeeChart.Styles.FastLine(frmGraph.TChart1.Chart)
            seriesBuff(index).Title = ckListSta.CheckedItems(index)
            seriesBuff(index).LinePen.Width = 1
            seriesBuff(index).Color = arrLineColors(index)
            seriesBuff(index).TreatNulls = Steema.TeeChart.Styles.TreatNullsStyle.DoNotPaint
        Next

        For index = 0 To selectedStationCount - 1
            frmGraph.TChart1.Series(index).ColorEach = False
        Next
        Dim StartDate As DateTime
        Dim EndDate As DateTime
        Dim startday As Integer
        Dim endday As Integer
        Dim visitDate As DateTime
        StartDate = DatePickerStart.Value
        EndDate = DatePickerEnd.Value
        startday = StartDate.Subtract(defines.beginOfYear).Days
        endday = EndDate.Subtract(defines.beginOfYear).Days
        Dim selectedStationIndex As Integer
        For dayOffset = startday To endday
            visitDate = defines.beginOfYear.AddDays(dayOffset)
            For index = 0 To selectedStationCount - 1
                selectedStationIndex = ckListSta.CheckedIndices(index)
                ' Days holding -1 are plotted at 0 rather than left as gaps.
                If defines.dayTable(selectedStationIndex, dayOffset) = -1 Then
                    frmGraph.TChart1.Series(index).Add(visitDate, 0)
                Else
                    frmGraph.TChart1.Series(index).Add(visitDate, defines.dayTable(selectedStationIndex, dayOffset))
                End If
            Next
        Next
        frmGraph.Show()

    End Sub

    Private Sub btnAverage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAverage.Click
        Select Case dataReady()
            Case -1
                MessageBox.Show("Data file was not loaded.")
                Exit Sub
            Case -2
                MessageBox.Show("At least one station must be selected.")
                Exit Sub
            Case -3
                MessageBox.Show("End Date cannot be earler than Start Date.")
                Exit Sub
        End Select

        Dim StartDate As DateTime
        Dim EndDate As DateTime
        Dim startday As Integer
        Dim endday As Integer
        Dim fileName As String
        Dim stationIndex As Integer
        Dim dayOffset As Integer
        ' A Long is used because it sums up to a year of daily counts for one station.
        Dim volume As Long
        Dim ValidDayCount As Integer
        Dim selStationLocIndex As Integer

        Dim fileWriter As New StreamWriter(Application.StartupPath + "\Data\AADT.txt")
        StartDate = DatePickerStart.Value
        EndDate = DatePickerEnd.Value
        fileWriter.WriteLine("Period: " + StartDate.ToString("M/d/yyyy") + " - " + EndDate.ToString("M/d/yyyy"))
        fileWriter.WriteLine("Station,AADT,ValidDays")
        startday = StartDate.Subtract(defines.beginOfYear).Days
        endday = EndDate.Subtract(defines.beginOfYear).Days

        For stationIndex = 0 To ckListSta.CheckedIndices.Count - 1
            fileWriter.Write(ckListSta.CheckedItems(stationIndex))
            selStationLocIndex = ckListSta.CheckedIndices(stationIndex)
            volume = 0
            ValidDayCount = 0
            For dayOffset = startday To endday
                ' Days holding -1 are left out of both the sum and the count, so they do not pull
                ' the average down.
                If defines.dayTable(selStationLocIndex, dayOffset) <> -1 Then
                    volume = volume + defines.dayTable(selStationLocIndex, dayOffset)
                    ValidDayCount = ValidDayCount + 1
                End If
            Next
            If ValidDayCount <> 0 Then
                ' The division gives a Double, and Math.Round rounds halves to the even number.
                ' For counts 100, -1 and 203, the sum is 303 over 2 valid days, which is 151.5 and
                ' rounds to 152.
                volume = Math.Round(volume / ValidDayCount)
            Else
                ' A station with no valid days in the range is written as 0 with ValidDays 0.
                volume = 0
            End If
            fileWriter.WriteLine("," + volume.ToString + "," + ValidDayCount.ToString)
        Next
        fileWriter.Close()
        fileName = Application.StartupPath + "\Data\AADT.txt"
        Dim process As New Process
        process.StartInfo.FileName = "Notepad.exe"
        process.StartInfo.Arguments = fileName
        process.Start()
    End Sub
    ''' <summary>
    ''' The checks run in order and the first one that fails sets the result: -1 means no file is
    ''' loaded, -2 means no station is checked, and -3 means the dates are reversed. 0 means every
    ''' check passed.
    ''' </summary>
    Function dataReady() As Integer
        If txtFilename.Text = "" Then
            dataReady = -1
            Exit Function  'Not Ready
        End If
        If ckListSta.CheckedItems.Count = 0 Then
            dataReady = -2
            Exit Function 'selected station is not specified
        End If
        ' Compares the full DateTime values, including any time of day, so equal calendar dates
        ' pass this check.
        If DatePickerStart.Value > DatePickerEnd.Value Then
            dataReady = -3
            Exit Function 'end date is less than start date
        End If
        dataReady = 0
    End Function
    
End Class
