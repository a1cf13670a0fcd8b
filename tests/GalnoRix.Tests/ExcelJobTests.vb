Imports System.Linq
Imports GalnoRix
Imports Microsoft.Office.Interop

''' <summary>The Excel job as a user runs it, on the program's UI thread (see Programmlauf).</summary>
Partial Public Class Programmlauf

    ''' <summary>
    ''' Ausgabegeräte > Excel > Excel Starten and Konfiguration; in the window the index, value and
    ''' time columns on and cells above the upper limit coloured; then Excel's context menu sets
    ''' channel 1's start cell at A1, the cell a new workbook starts on.
    ''' </summary>
    Public Sub ExcelMitAnfangszelle()
        Hauptfenster.Invoke(Sub()
                                Hauptfenster.mnuExcelStart.PerformClick()
                                Hauptfenster.mnuExcelKonfig.PerformClick()
                                With GalnoRix.My.MyProject.Forms.frmExcel
                                    .chkMessindex.Checked = True
                                    .chkMesswert.Checked = True
                                    .chkMesszeit.Checked = True
                                    .chkMaxWert.Checked = True
                                End With
                                Excelmenue.myKonmen1.Anfangszellesetzen()
                            End Sub)
    End Sub

    Public Sub AnfangszelleLoeschen()
        Hauptfenster.Invoke(Sub() Excelmenue.myKonmen1.Anfangszelleloeschen())
    End Sub

    ''' <summary>The window's Wert Erfassen once channel 1 reads Wert.</summary>
    Public Sub Erfassen(ByVal Wert As String)
        Warten(Function() Variable.NPGlobalKanal(1) = Wert)
        Hauptfenster.Invoke(Sub() GalnoRix.My.MyProject.Forms.frmExcel.cmdCapture.PerformClick())
    End Sub

    ''' <summary>Rows 1 to 4 of A to D, cells joined by "|", then the fill colours of B2 to B4.</summary>
    Public Function Tabelle() As String()
        Return CType(Hauptfenster.Invoke(Function()
                                             Dim Blatt As Excel.Worksheet = myExcelApp.Workbooks.Item(1).Worksheets.Item(1)
                                             Dim Zeilen = Enumerable.Range(1, 4).Select(Function(r) String.Join("|", Enumerable.Range(1, 4).Select(Function(c) CStr(Blatt.Cells(r, c).Value))))
                                             Return Zeilen.Concat({String.Join(" ", Enumerable.Range(2, 3).Select(Function(r) CStr(Blatt.Cells(r, 2).Interior.ColorIndex)))}).ToArray()
                                         End Function), String())
    End Function

    ''' <summary>The headers of channel 1 and its index text for a reading, in the program's language.</summary>
    Public Function Kopf() As String()
        Return {Variable.strMDIMain(147) & "1", Variable.strExcel(79), Variable.strExcel(80), Variable.strExcel(81), Variable.strExcel(82)}
    End Function

    ''' <summary>The window's Excel Beenden; answers whether channel 1 is still bound to a sheet.</summary>
    Public Function ExcelBeenden() As String
        Return CStr(Hauptfenster.Invoke(Function()
                                            GalnoRix.My.MyProject.Forms.frmExcel.cmdCloseExcel.PerformClick()
                                            Return Variable.ArbeitsWorkbook(1) & "/" & Variable.ArbeitsWorksheet(1) & "/" & Variable.blnExcelAktiviert(1)
                                        End Function))
    End Function

End Class

<Collection("Programmzustand")>
Public Class ExcelJobTests
    Implements IClassFixture(Of ProgrammStart)

    Private ReadOnly P As ProgrammStart

    Public Sub New(ByVal P As ProgrammStart)
        Me.P = P
    End Sub

    ''' <summary>
    ''' Three captures of channel 1 give three rows under the headers with the columns chosen in the
    ''' window (index, value, time, no date); the reading above the upper limit (0) is coloured.
    ''' </summary>
    <Fact>
    Public Sub Captures_WriteTheChosenColumnsRowByRowBelowTheHeaders()
        Dim K = P.Programm.Kopf()
        P.Programm.ExcelMitAnfangszelle()
        Try
            P.Programm.Erfassen("12.34 mm")
            P.Programm.Erfassen("12.34 mm")
            P.Geraetedatei("1 A -7.5 mm")
            P.Programm.Erfassen("-7.50 mm")
            Dim T = P.Programm.Tabelle()
            Assert.Equal(String.Join("|", K(0) & K(1), K(0) & K(2), K(0) & K(3), K(0) & K(4)), T(0))
            For Each Reihe In {T(1), T(2), T(3)}
                Dim Zellen = Reihe.Split("|"c)
                Assert.Matches("^ \d\d?:\d\d:\d\d( [AP]M)? $", Zellen(2))
                Assert.Equal("", Zellen(3))
            Next
            Assert.Equal({" " & K(0) & " (1) ", " 12.34 mm "}, T(1).Split("|"c).Take(2))
            Assert.Equal({" " & K(0) & " (2) ", " 12.34 mm "}, T(2).Split("|"c).Take(2))
            Assert.Equal({" " & K(0) & " (3) ", " -7.50 mm "}, T(3).Split("|"c).Take(2))
            Assert.Equal("3 3 0", T(4))
        Finally
            P.Geraetedatei("1 A 12.34 mm")
            P.Programm.ExcelBeenden()
        End Try
    End Sub

    ''' <summary>
    ''' Anfangszelle Löschen clears the headers and unbinds the channel without an error, so a
    ''' capture writes nothing.
    ''' </summary>
    <Fact>
    Public Sub ClearingTheStartCell_RemovesTheHeadersAndUnbindsTheChannel()
        P.Programm.ExcelMitAnfangszelle()
        P.Programm.AnfangszelleLoeschen()
        P.Programm.Erfassen("12.34 mm")
        Assert.Equal({"|||", "|||", "|||", "|||", "0 0 0"}, P.Programm.Tabelle())
        Assert.Equal("//False", P.Programm.ExcelBeenden())
    End Sub

End Class
