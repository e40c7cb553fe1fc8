''' <summary>
''' Drives the dialog as a user does. Each modal window (save dialog, message box) is answered
''' by a timer that ticks inside its modal loop.
''' </summary>
Public Class ExportDxfTests
    ''' <summary>
    ''' Holds the caption of the last box answered through Noting; tests reset it to Nothing and
    ''' check it afterwards to tell whether any box appeared at all.
    ''' </summary>
    Private shown As String = Nothing
    ''' <summary>
    ''' A fresh, randomly named directory under the temp path, created when the instance is built,
    ''' so output files from one instance never meet another's.
    ''' </summary>
    Private ReadOnly folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName

    ''' <summary>
    ''' Runs each step on the next window that comes to the top, in turn, then stops.
    ''' </summary>
    Private Shared Function OnTop(ByVal ParamArray steps() As Action(Of Form)) As Timer
        Dim done As Integer = 0
        ' The window already on top when OnTop is called is taken as seen, so only a window that
        ' appears later gets the first step.
        Dim last As Form = If(Application.OpenForms.Count = 0, Nothing, Application.OpenForms(Application.OpenForms.Count - 1))
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               If Application.OpenForms.Count = 0 Then Return
                               Dim top As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                               ' The same window is still on top, so its step has already run and
                               ' the timer keeps waiting for a new one.
                               If top Is last Then Return
                               last = top
                               done += 1
                               ' The timer stops before the last step runs, so a tick raised while
                               ' that step is still running cannot index past the end of steps.
                               If done = steps.Length Then t.Stop()
                               ' done was already counted up, so with two steps the first new
                               ' window gets steps(0) and the second gets steps(1).
                               steps(done - 1)(top)
                           End Sub
        t.Start()
        ' The timer is returned so that a caller expecting no window can stop it itself.
        Return t
    End Function

    Private Shared Function Answer(ByVal text As String) As Action(Of Form)
        ' First throws if the window has no button whose text matches exactly.
        Return Sub(box) box.Controls.OfType(Of Button)().First(Function(b) b.Text = text).PerformClick()
    End Function

    ''' <summary>
    ''' Answers like Answer, and keeps the box's caption in shown.
    ''' </summary>
    Private Function Noting(ByVal text As String) As Action(Of Form)
        Return Sub(box)
                   ' The caption is read before the click, because the click closes the box.
                   shown = box.Text
                   Answer(text)(box)
               End Sub
    End Function

    Private Shared Function SaveAs(ByVal path As String) As Action(Of Form)
        Return Sub(dlg)
                   ' The path goes into the second ComboBox among the window's own controls, and
                   ' then Save is pressed.
                   dlg.Controls.OfType(Of ComboBox)()(1).Text = path
                   Answer("Save")(dlg)
               End Sub
    End Function

    Private Function Browsed(ByVal name As String) As exportdxf
        Dim f As New exportdxf
        f.Show()
        ' The timer must be armed before the click, because the click does not return until the
        ' modal save window is closed.
        OnTop(SaveAs(IO.Path.Combine(folder, name)))
        f.Button1.PerformClick()
        Return f
    End Function

    ''' <summary>
    ''' Runs act where the system's culture writes a comma as the decimal separator.
    ''' </summary>
    Private Shared Sub CommaDecimals(ByVal act As Action)
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            act()
        Finally
            ' The old culture comes back even when act throws, so later tests do not run with
            ' comma decimals.
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    Private Shared Sub SetPoints(ByVal ParamArray xy() As Double)
        ' Integer division drops an odd trailing value; for example, (10, 20, 30.5, 20, 30.5,
        ' 45.25) gives three points.
        classGlobal.numpoints = xy.Length \ 2
        For i As Integer = 0 To classGlobal.numpoints - 1
            classGlobal.data(i, 0) = xy(2 * i)
            classGlobal.data(i, 1) = xy(2 * i + 1)
        Next
    End Sub

    ''' <summary>
    ''' Each entity after ENTITIES, as its group codes and values.
    ''' </summary>
    Private Shared Function Entities(ByVal path As String, ByVal type As String) As List(Of Dictionary(Of String, String))
        Dim lines() As String = IO.File.ReadAllLines(path)
        Dim found As New List(Of Dictionary(Of String, String))
        ' Lines come in pairs of a group code and a value. The scan starts after ENTITIES and
        ' stops at Length - 2, so lines(i + 1) always exists.
        For i As Integer = Array.IndexOf(lines, "ENTITIES") + 1 To lines.Length - 2 Step 2
            If lines(i).Trim() = "0" Then
                If lines(i + 1) = type Then found.Add(New Dictionary(Of String, String))
            ElseIf found.Count > 0 Then
                ' A group code that repeats within one entity keeps only its last value.
                found(found.Count - 1)(lines(i).Trim()) = lines(i + 1).Trim()
            End If
        Next
        Return found
    End Function

    Private Shared Sub AssertLine(ByVal line As Dictionary(Of String, String), ByVal a As Integer, ByVal b As Integer)
        ' Val always reads '.' as the decimal point, whatever the culture. Under de-DE, a file
        ' holding "30,5" would read as 30 and fail this check.
        Assert.Equal({classGlobal.data(a, 0), classGlobal.data(a, 1), classGlobal.data(b, 0), classGlobal.data(b, 1)},
                     {Val(line("10")), Val(line("20")), Val(line("11")), Val(line("21"))})
    End Sub

    <Fact>
    Public Sub StartLoadsThePointsFileAndOpensTheDialog()
        Dim points As String = IO.Path.Combine(folder, "points.txt")
        IO.File.WriteAllLines(points, {"100.5,200", "150,260.25"})
        ' The point store is shared, so points left by other tests are cleared before the file is
        ' loaded.
        classGlobal.numpoints = 0
        Dim opened As Form = Nothing
        OnTop(Sub(f)
                  opened = f
                  ' Close is queued with BeginInvoke so that it runs after the tick returns. Its
                  ' confirmation box is then the second new window, and Yes answers it.
                  f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
              End Sub, Answer("Yes"))
        Program.Main({points})
        Assert.IsType(Of exportdxf)(opened)
        Assert.Equal(2, classGlobal.numpoints)
        Assert.Equal({100.5, 200, 150, 260.25}, {classGlobal.data(0, 0), classGlobal.data(0, 1), classGlobal.data(1, 0), classGlobal.data(1, 1)})
    End Sub

    <Fact>
    Public Sub BrowseShowsTheChosenFileAndEnablesExportWhileCancelLeavesItOff()
        Dim f As New exportdxf
        f.Show()
        OnTop(Answer("Cancel"))
        f.Button1.PerformClick()
        Assert.False(f.Button2.Enabled)
        f = Browsed("plot.dxf")
        Assert.Equal(IO.Path.Combine(folder, "plot.dxf"), f.TextBox1.Text)
        Assert.True(f.Button2.Enabled)
    End Sub

    <Fact>
    Public Sub ExportWritesTheClosedOutlineAndThenClosingAsksNothing()
        SetPoints(10, 20, 30.5, 20, 30.5, 45.25)
        Dim f As exportdxf = Browsed("plot.dxf")
        OnTop(Noting("OK"))
        ' The export runs under comma decimals, so the coordinate checks below prove the file
        ' still uses '.'.
        CommaDecimals(Sub() f.Button2.PerformClick())
        Assert.Equal("Export to DXF", shown)

        Dim lines() As String = IO.File.ReadAllLines(f.TextBox1.Text)
        Assert.Equal({"  0", "SECTION", "  2", "HEADER"}, lines.Take(4))
        Assert.Equal({"ENDSEC", "  0", "EOF"}, lines.Skip(lines.Length - 3))
        Dim drawn = Entities(f.TextBox1.Text, "LINE")
        Assert.Equal(3, drawn.Count)
        AssertLine(drawn(0), 0, 1)
        AssertLine(drawn(1), 1, 2)
        ' Three points give three lines. The last line runs from point 2 back to point 0, which
        ' closes the outline.
        AssertLine(drawn(2), 2, 0)

        shown = Nothing
        ' If a box did appear, Close would block until the timer answered it. Stopping the timer
        ' and finding shown still Nothing proves that no box was shown.
        Dim t As Timer = OnTop(Noting("Yes"))
        f.Close()
        t.Stop()
        Assert.Null(shown)
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub ExportOfOnePointWritesOneZeroLengthLine()
        SetPoints(7, 8)
        Dim f As exportdxf = Browsed("one.dxf")
        OnTop(Answer("OK"))
        f.Button2.PerformClick()
        Dim drawn = Entities(f.TextBox1.Text, "LINE")
        Assert.Equal(1, drawn.Count)
        ' A single point gives one line whose start and end are both point 0.
        AssertLine(drawn(0), 0, 0)
    End Sub

    <Fact>
    Public Sub ClosingBeforeExportWarnsWhereNoKeepsTheDialogAndYesClosesIt()
        Dim f As New exportdxf
        f.Show()
        OnTop(Noting("No"))
        f.ToolStripButton1.PerformClick()
        Assert.NotNull(shown)
        Assert.True(f.Visible)
        OnTop(Answer("Yes"))
        f.Close()
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub AnExportThatCannotOpenItsFileLeavesTheDialogWarningOnClose()
        SetPoints(1, 2, 3, 4)
        Dim f As exportdxf = Browsed("taken.dxf")
        ' A directory now sits at the chosen path, so the export cannot open its file there and
        ' throws.
        IO.Directory.CreateDirectory(f.TextBox1.Text)
        Assert.ThrowsAny(Of Exception)(Sub() f.Button2.PerformClick())
        OnTop(Noting("Yes"))
        f.Close()
        Assert.NotNull(shown)
    End Sub

    <Fact>
    Public Sub DxfTextWritesATextEntityWithWhatItIsGiven()
        ' File numbers belong to the assembly that calls FileOpen: the test takes the program's
        ' table, so that its own FileOpen and FileClose frame the program's writers.
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.Instance
        Dim project As Object = GetType(CompilerServices.ProjectData).GetMethod("GetProjectData", flags).Invoke(Nothing, Nothing)
        Dim tables As Hashtable = GetType(CompilerServices.ProjectData).GetField("m_AssemblyData", flags).GetValue(project)
        ' The test assembly's entry in the runtime's non-public per-assembly table is replaced
        ' with the one for the exportdxf assembly.
        tables(GetType(ExportDxfTests).Assembly) = GetType(CompilerServices.ProjectData).GetMethod("GetAssemblyData", flags).Invoke(project, {GetType(exportdxf).Assembly})

        Dim path As String = IO.Path.Combine(folder, "text.dxf")
        FileOpen(1, path, OpenMode.Output)
        Dim f As New exportdxf
        f.dxf_init()
        ' The arguments ("Notes", 12.5, 30, 2.5, 45, 3, "Plot 7") are expected as layer 8,
        ' position 10 and 20, height 40, text 1 and rotation 50. The value 3 is not checked.
        CommaDecimals(Sub() f.DxfText("Notes", 12.5, 30, 2.5, 45, 3, "Plot 7"))
        PrintLine(1, "ENDSEC")
        FileClose(1)
        ' Single fails unless exactly one TEXT entity was written.
        Dim text = Entities(path, "TEXT").Single()
        Assert.Equal({"Notes", "12.5", "30", "2.5", "Plot 7", "45"}, {text("8"), text("10"), text("20"), text("40"), text("1"), text("50")})
    End Sub
End Class
