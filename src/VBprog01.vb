' Copies a G-code text file while joining pen-up moves between nearby points into feed moves.
' Button1_Click picks the input file and derives an output path beside it with _JAV before the
' extension. Olvasás_Click then streams the input through a window of three lines and writes each
' line to the output as the window passes it. Where a G01 XY line, a G00 Z line and a line
' starting with G00 X meet, and the two XY points lie within the tolerance from Input1 on both
' axes, the Z lift is dropped and the rapid becomes a G01 move. The fields that count these
' windows are shared by both handlers and shown on labels.
Imports System.IO
Imports System.Text
Public Class VBprog01
    Private Filenev As String = ""
    Private Filenev_nev As String = ""
    Private Filenev_kit As String = ""
    Private Filenev_pont_helye As Integer
    Private Filenev_iras As String
    ''' <summary>
    ''' Sorok_Z counts windows that passed the pattern test and Sorok_Z_del counts those merged;
    ''' both are reset when a file is chosen and at the start of each run.
    ''' </summary>
    Private Sorok_Z As Integer = 0
    Private Sorok_Z_del As Integer = 0

    Private Sub Olvasás_Click(sender As Object, e As EventArgs) Handles cmdOlvas.Click
        Dim szerszam As Double
        Dim Z_iras, Z_iras_ell As String
        Dim kimenet As StreamWriter
        Dim fileszam_bemenet As Integer
        If My.Computer.FileSystem.FileExists(Filenev) Then
            fileszam_bemenet = FreeFile()
            ' The output is overwritten rather than appended, and is written as UTF-8 without a
            ' byte-order mark.
            kimenet = My.Computer.FileSystem.OpenTextFileWriter(Filenev_iras, False, New System.Text.UTF8Encoding(False))
            Sorok_Z = 0
            Sorok_Z_del = 0

            ' Val only reads a dot as the decimal sign, so a comma is swapped first: "0,5" gives
            ' 0.5. Text that is not a number gives 0, so then only identical points merge.
            szerszam = Val(Replace(Input1.Text, ",", "."))
            LabelAtm.Text = szerszam
            FileOpen(fileszam_bemenet, Filenev, OpenMode.Input)
            ' The window is primed with two lines, and either one is Nothing when the file ends
            ' first.
            Z_iras = If(EOF(fileszam_bemenet), Nothing, LineInput(fileszam_bemenet))
            Z_iras_ell = If(EOF(fileszam_bemenet), Nothing, LineInput(fileszam_bemenet))
            While Not EOF(fileszam_bemenet)
                Dim Z_iras_kov = LineInput(fileszam_bemenet)
                ' The third line must start with "G00 X", while the first two tests only use the
                ' InStr positions of their text.
                If (InStr(1, Z_iras, "G01 X", CompareMethod.Text) And InStr(1, Z_iras_ell, "G00 Z", CompareMethod.Text) And (InStr(1, Z_iras_kov, "G00 X", CompareMethod.Text) = 1)) Then
                    Sorok_Z = Sorok_Z + 1
                    Dim K1x, K1y, K2x, K2y, D1x, D1y As Double
                    Dim sK1x, sK1y, sK2x, sK2y As String
                    ' X is the text from character 6 up to the Y, and Y is the six characters
                    ' after it, so "G01 X12.5Y3.25" gives 12.5 and 3.25. A longer Y value is cut
                    ' to six characters.
                    sK1x = Mid(Z_iras, 6, InStr(6, Z_iras, "Y", CompareMethod.Text) - 6)
                    sK1y = Mid(Z_iras, InStr(6, Z_iras, "Y", CompareMethod.Text) + 1, 6)
                    sK2x = Mid(Z_iras_kov, 6, InStr(6, Z_iras_kov, "Y", CompareMethod.Text) - 6)
                    sK2y = Mid(Z_iras_kov, InStr(6, Z_iras_kov, "Y", CompareMethod.Text) + 1, 6)
                    K1x = Val(sK1x) : K1y = Val(sK1y)
                    K2x = Val(sK2x) : K2y = Val(sK2y)
                    D1x = Math.Abs(K2x - K1x)
                    D1y = Math.Abs(K2y - K1y)
                    ' Each axis is checked on its own. With a tolerance of 0.5, points (10, 5) and
                    ' (10.3, 5.4) merge, but (10, 5) and (10.6, 5) do not.
                    If D1x <= szerszam And D1y <= szerszam Then
                        kimenet.WriteLine(Z_iras)
                        ' The rapid keeps its coordinates but becomes G01. The G00 Z line between
                        ' them is never written, so no lift is emitted there.
                        kimenet.WriteLine("G01 X" & Mid(Z_iras_kov, 6, Len(Z_iras_kov) - 5))
                        ' The line after the rapid is discarded, and the window restarts on the
                        ' two lines that follow it, as far as the file goes.
                        If Not EOF(fileszam_bemenet) Then LineInput(fileszam_bemenet)
                        Z_iras = If(EOF(fileszam_bemenet), Nothing, LineInput(fileszam_bemenet))
                        Z_iras_ell = If(EOF(fileszam_bemenet), Nothing, LineInput(fileszam_bemenet))
                        Sorok_Z_del = Sorok_Z_del + 1
                    Else
                        ' Without a merge, only the oldest line is written and the window moves on
                        ' by one line.
                        kimenet.WriteLine(Z_iras)
                        Z_iras = Z_iras_ell
                        Z_iras_ell = Z_iras_kov
                    End If
                Else
                    kimenet.WriteLine(Z_iras)
                    Z_iras = Z_iras_ell
                    Z_iras_ell = Z_iras_kov
                End If
                LabelZem.Text = Sorok_Z : LabelZdel.Text = Sorok_Z_del
            End While

            ' The window still holds the lines that were never written, up to two.
            If Z_iras IsNot Nothing Then kimenet.WriteLine(Z_iras)
            If Z_iras_ell IsNot Nothing Then kimenet.WriteLine(Z_iras_ell)

            FileClose(fileszam_bemenet)
            kimenet.Close()
            My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Asterisk)
        Else
            MsgBox("Nincs megadva file, vagy nem található!")
        End If


    End Sub

    Private Sub VBprog01_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub cmdKilep_Click(sender As Object, e As EventArgs) Handles cmdKilep.Click
        End
    End Sub

    Private Sub Input1_TextChanged(sender As Object, e As EventArgs) Handles Input1.TextChanged

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Using dlgOpen As OpenFileDialog = New OpenFileDialog()
            If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
                LabelFile.Text = dlgOpen.FileName
                Filenev = dlgOpen.FileName
                Sorok_Z = 0
                Sorok_Z_del = 0
                LabelZem.Text = "-"
                LabelZdel.Text = "-"

                ' InStrRev finds the last dot, so "prog.v1.nc" gives "prog.v1_JAV.nc". A name with
                ' no dot simply gets _JAV appended.
                Filenev_pont_helye = InStrRev(Filenev, ".")
                If Filenev_pont_helye <> 0 Then
                    Filenev_nev = Mid(Filenev, 1, Filenev_pont_helye - 1)
                    Filenev_kit = Mid(Filenev, Filenev_pont_helye + 1, Len(Filenev) - Filenev_pont_helye)
                    Filenev_iras = Filenev_nev & "_JAV." & Filenev_kit
                Else
                    Filenev_nev = Filenev
                    Filenev_kit = ""
                    Filenev_iras = Filenev_nev & "_JAV"
                End If
                LabelFileIr.Text = Filenev_iras
            End If
        End Using
    End Sub

    Private Sub Label6_Click(sender As Object, e As EventArgs)

    End Sub
End Class
