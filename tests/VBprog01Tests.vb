Imports System.IO
Imports Xunit
Public Class VBprog01Tests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own new folder under the
    ''' temp path for the files it writes.
    ''' </summary>
    Private ReadOnly Mappa As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName

    ' Answers the dialog that the form opens next: a timer started before the click still ticks
    ' while the dialog is modal.
    Private Sub Valaszol(valasz As Action(Of Form))
        ' The Windows Forms timer ticks through the message loop, which the modal dialog's own
        ' loop keeps pumping, so the handler runs while the click that opened the dialog is still
        ' blocked.
        Dim ora As New Timer With {.Interval = 100}
        AddHandler ora.Tick, Sub()
                                 ' The list is a copy, so closing the dialog inside the loop does
                                 ' not change the collection being walked; any open form that is
                                 ' not the main form is taken as the dialog.
                                 For Each ablak As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     If Not TypeOf ablak Is WindowsApplication1.VBprog01 Then
                                         ' Disposing before answering stops a second tick from
                                         ' answering the same dialog again while it closes.
                                         ora.Dispose()
                                         valasz(ablak)
                                         Exit Sub
                                     End If
                                 Next
                             End Sub
        ora.Start()
    End Sub

    ' Clicks Tallózás and picks the file in the open-file dialog.
    Private Sub Tallozas(urlap As WindowsApplication1.VBprog01, filenev As String)
        Valaszol(Sub(dialog)
                     ' The file name box is the first combo box that takes typed text.
                     dialog.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = filenev
                     dialog.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                 End Sub)
        ' The answer must be set up before this click, because the click does not return until the
        ' dialog is closed.
        urlap.Button1.PerformClick()
    End Sub

    <Fact>
    Public Sub Browse_ShowsTheFileAndTheJavName()
        Using urlap As New WindowsApplication1.VBprog01
            urlap.Show()
            ' One name has an extension and one has none: the first expects _JAV before the
            ' extension, the second expects it at the end.
            For Each nevek In {({"board.gcode", "board_JAV.gcode"}), ({"board", "board_JAV"})}
                Dim filenev = Path.Combine(Mappa, nevek(0))
                ' The file has to exist, or the open-file dialog does not accept the name.
                File.WriteAllText(filenev, "")
                Tallozas(urlap, filenev)
                Assert.Equal(filenev, urlap.LabelFile.Text)
                Assert.Equal(Path.Combine(Mappa, nevek(1)), urlap.LabelFileIr.Text)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Execute_JoinsTheLiftsWithinTheDiameter()
        ' Three lifts: before a rapid of zero length, of 0.15 in X and 0.2 in Y, and of 1 in X.
        Dim sorok = {"G21", "G00 Z2.0000", "G00 X1.0000Y1.0000", "G01 Z-0.1000",
                     "G01 X2.0000Y1.0000", "G00 Z2.0000", "G00 X2.0000Y1.0000", "G01 Z-0.1000",
                     "G01 X3.0000Y1.0000", "G00 Z2.0000", "G00 X3.1500Y1.2000", "G01 Z-0.1000",
                     "G01 X4.0000Y1.2000", "G00 Z2.0000", "G00 X5.0000Y1.2000", "G01 Z-0.1000",
                     "G01 X6.0000Y1.2000", "G00 Z2.0000", "M05"}
        Dim filenev = Path.Combine(Mappa, "board.gcode")
        File.WriteAllLines(filenev, sorok)
        Using urlap As New WindowsApplication1.VBprog01
            urlap.Show()
            Tallozas(urlap, filenev)

            urlap.Input1.Text = "0,2"
            urlap.cmdOlvas.PerformClick()
            ' Each joined lift turns its three lines into one G01 to the rapid's target. The
            ' second lift is expected to be joined although its straight length is 0.25, from
            ' 0.15² + 0.2² = 0.0625.
            Dim javitott = {"G21", "G00 Z2.0000", "G00 X1.0000Y1.0000", "G01 Z-0.1000",
                            "G01 X2.0000Y1.0000", "G01 X2.0000Y1.0000",
                            "G01 X3.0000Y1.0000", "G01 X3.1500Y1.2000",
                            "G01 X4.0000Y1.2000", "G00 Z2.0000", "G00 X5.0000Y1.2000", "G01 Z-0.1000",
                            "G01 X6.0000Y1.2000", "G00 Z2.0000", "M05"}
            Assert.Equal(javitott, File.ReadAllLines(Path.Combine(Mappa, "board_JAV.gcode")))
            ' CStr formats 0.2 in the current culture, so the expected label text matches how the
            ' form shows the number.
            Assert.Equal({"3", "2", CStr(0.2)}, {urlap.LabelZem.Text, urlap.LabelZdel.Text, urlap.LabelAtm.Text})

            ' An empty diameter is 0: only the rapid of zero length is joined.
            urlap.Input1.Text = ""
            urlap.cmdOlvas.PerformClick()
            Dim varott = sorok.Take(5).Concat({"G01 X2.0000Y1.0000"}).Concat(sorok.Skip(8)).ToArray()
            Assert.Equal(varott, File.ReadAllLines(Path.Combine(Mappa, "board_JAV.gcode")))
            Assert.Equal({"3", "1", "0"}, {urlap.LabelZem.Text, urlap.LabelZdel.Text, urlap.LabelAtm.Text})

            ' A file that ends on the line after a joined rapid: that line goes, and nothing is read
            ' past the end.
            urlap.Input1.Text = "0,2"
            ' Twelve lines end with the plunge after the rapid to X3.15 Y1.2, so the expected
            ' output is the first eight lines of the joined file.
            File.WriteAllLines(filenev, sorok.Take(12))
            urlap.cmdOlvas.PerformClick()
            Assert.Equal(javitott.Take(8), File.ReadAllLines(Path.Combine(Mappa, "board_JAV.gcode")))
            Assert.Equal({"2", "2"}, {urlap.LabelZem.Text, urlap.LabelZdel.Text})
        End Using
    End Sub

    <Fact>
    Public Sub Execute_WithNoFileShowsTheMessage()
        Dim uzenet As String = Nothing
        Using urlap As New WindowsApplication1.VBprog01
            urlap.Show()
            Valaszol(Sub(dialog)
                         ' The message text is read through reflection from the non-public
                         ' instance field named here.
                         uzenet = dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dialog)
                         ' Clicking the box's only needed button closes it, so the click below can
                         ' return and the asserts can run.
                         dialog.Controls.OfType(Of Button).First().PerformClick()
                     End Sub)
            urlap.cmdOlvas.PerformClick()
            Assert.Equal("Nincs megadva file, vagy nem található!", uzenet)
            Assert.Equal({"-", ""}, {urlap.LabelZem.Text, urlap.LabelAtm.Text})
        End Using
    End Sub

    Private Function Xdotool(parancs As String) As String
        ' Shell execute must be off for standard output to be redirected; the output is read to
        ' the end and trimmed.
        Using folyamat = Process.Start(New ProcessStartInfo("xdotool", parancs) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Return folyamat.StandardOutput.ReadToEnd().Trim()
        End Using
    End Function

    ' The built program in a process of its own, as its users start it: its main window shows, and
    ' a click on Kilépés ends the process.
    <Fact>
    Public Sub StartShowsTheForm_ExitEndsTheProgram()
        ' This form is never shown: it supplies the assembly path, the caption to look for and the
        ' button's layout.
        Using urlap As New WindowsApplication1.VBprog01,
              program = Process.Start(New ProcessStartInfo("mono", """" & urlap.GetType().Assembly.Location & """") With {.UseShellExecute = False})
            Try
                Dim ablak As String = Nothing
                ' The window is polled every half second for up to 30 seconds.
                Dim hatarido = Now.AddSeconds(30)
                While ablak Is Nothing AndAlso Now < hatarido
                    Threading.Thread.Sleep(500)
                    ' Among all visible windows, the first one whose title equals the form's
                    ' caption is taken.
                    ablak = Xdotool("search --onlyvisible --name .").Split().FirstOrDefault(Function(w) w <> "" AndAlso Xdotool("getwindowname " & w) = urlap.Text)
                End While
                Assert.NotNull(ablak)

                ' The window is scaled to its font: the button's place is scaled with it.
                Dim meret = Xdotool("getwindowgeometry --shell " & ablak).Split().Select(Function(s) s.Split("="c)).ToDictionary(Function(s) s(0), Function(s) CInt(s(1)))
                Dim gomb = urlap.cmdKilep.Bounds
                ' The button's centre is scaled by the real size over the design size. For
                ' example, a centre at 100 with ClientSize width 400 in a window 600 wide gives
                ' 150. Multiplying before the integer division keeps the rounding small.
                Xdotool(String.Format("mousemove --window {0} {1} {2} click 1", ablak,
                                      (gomb.X + gomb.Width \ 2) * meret("WIDTH") \ urlap.ClientSize.Width,
                                      (gomb.Y + gomb.Height \ 2) * meret("HEIGHT") \ urlap.ClientSize.Height))
                Assert.True(program.WaitForExit(20000))
                Assert.Equal(0, program.ExitCode)
            Finally
                ' Kills the program if an assert failed before it exited, so it does not keep
                ' running after the test.
                If Not program.HasExited Then program.Kill()
            End Try
        End Using
    End Sub
End Class
