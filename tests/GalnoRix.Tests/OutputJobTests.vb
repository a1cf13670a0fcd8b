Imports System.Linq
Imports System.Threading
Imports System.Windows.Forms
Imports GalnoRix
Imports Microsoft.Office.Interop

''' <summary>
''' The outputs of a captured reading as ProcessCapture runs them: into the Excel sheet that the
''' channel is bound to, to the clipboard, and spoken.
''' </summary>
<Collection("Programmzustand")>
Public Class OutputJobTests

    ''' <summary>Runs the action on an STA thread, as the program's UI thread is.</summary>
    Private Shared Sub AufSTA(ByVal Aktion As Action)
        Dim Fehler As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    Aktion()
                                Catch ex As Exception
                                    Fehler = ex
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        If Fehler IsNot Nothing Then Throw New Exception("on the STA thread", Fehler)
    End Sub

    ''' <summary>
    ''' Excel started as the menu starts it; each capture of channel 2 goes one row further down its
    ''' value column, from the row below the start row (the headers' row), coloured by channel above
    ''' the upper limit (2 + 2) and below the lower (2 + 32).
    ''' </summary>
    <Fact>
    Public Sub Capture_WritesTheReadingIntoExcelRowByRowWithLimitColours()
        AufSTA(Sub()
                   GalnoRix.My.MyProject.Forms.frmExcel.cmdOpenExcel_Click(Nothing, EventArgs.Empty)
                   Try
                       GalnoRix.My.MyProject.Forms.frmExcel.chkMaxWert.Checked = True
                       GalnoRix.My.MyProject.Forms.frmExcel.chkMinWert.Checked = True
                       Variable.blnExcelAktiviert(2) = True
                       Variable.blnMesswert(2) = True
                       Variable.ArbeitsWorkbook(2) = "Book1"
                       Variable.ArbeitsWorksheet(2) = "Sheet2"
                       Anfangszeile(2) = 4
                       Messwertspalte(2) = 3
                       Variable.MaxWert(2) = 10
                       Variable.MinWert(2) = 0
                       For Each Wert In {"12.345", "5.5", "-0.25"}
                           Variable.NPGlobalKanal(2) = Wert
                           STEUERFUNKTION.ProcessCapture(2)
                       Next
                       Dim Blatt As Excel.Worksheet = myExcelApp.Workbooks.Item("Book1").Worksheets.Item("Sheet2")
                       Assert.Equal({" 12.345 ", " 5.5 ", " -0.25 "}, {Blatt.Cells(5, 3).Value, Blatt.Cells(6, 3).Value, Blatt.Cells(7, 3).Value})
                       Assert.Equal({4, 0, 34}, {Blatt.Cells(5, 3).Interior.ColorIndex, Blatt.Cells(6, 3).Interior.ColorIndex, Blatt.Cells(7, 3).Interior.ColorIndex})
                   Finally
                       Variable.blnExcelAktiviert(2) = False
                       Variable.blnMesswert(2) = False
                       Variable.ArbeitsWorkbook(2) = Nothing
                       Variable.ArbeitsWorksheet(2) = Nothing
                       CloseExcel()
                       blnExcelRunning = False
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub Capture_PutsTheReadingOnTheClipboard()
        AufSTA(Sub()
                   Variable.blnClipboardEnable(3) = True
                   Variable.NPGlobalKanal(3) = "-1.2345"
                   Try
                       STEUERFUNKTION.ProcessCapture(3)
                       Assert.Equal("-1.2345", Clipboard.GetText())
                   Finally
                       Variable.blnClipboardEnable(3) = False
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' Speech is switched on in MDIMain's menu and spoken by MDIMain, so this runs in a domain of
    ''' its own (as StartTests), with MDIMain made but not started.
    ''' </summary>
    <Fact>
    Public Sub Capture_SpeaksTheReadingIntoAWaveFile()
        Dim Domaene = AppDomain.CreateDomain("Sprache", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            Dim Sprecher = CType(Domaene.CreateInstanceAndUnwrap(GetType(Sprecher).Assembly.FullName, GetType(Sprecher).FullName), Sprecher)
            Dim Vorher = IO.Directory.GetFiles(IO.Path.GetTempPath(), "SpVoice_*.wav")
            Assert.Equal("channel 1: 7.5 ", Sprecher.Sprechen("7,5"))
            Dim Neu = IO.Directory.GetFiles(IO.Path.GetTempPath(), "SpVoice_*.wav").Except(Vorher).ToArray()
            Assert.Single(Neu)
            Assert.True(New IO.FileInfo(Neu(0)).Length > 10000, "the WAV holds no speech")
            IO.File.Delete(Neu(0))
        Finally
            AppDomain.Unload(Domaene)
        End Try
    End Sub

End Class

Public Class Sprecher
    Inherits MarshalByRefObject

    ''' <summary>Captures channel 1 with speech switched on; answers the text once it is spoken.</summary>
    Public Function Sprechen(ByVal Wert As String) As String
        Dim Text As String = Nothing
        Dim t As New Thread(Sub()
                                GalnoRix.My.MyProject.Forms.MDIMain.mnuSpeechKanal1_Click(Nothing, EventArgs.Empty)
                                Variable.NPGlobalKanal(1) = Wert
                                STEUERFUNKTION.ProcessCapture(1)
                                Dim Ende As Date = Now.AddSeconds(20)
                                Do While Variable.blnTalkthreadBusy(1) And Now < Ende
                                    Thread.Sleep(50)
                                Loop
                                Text = Variable.strTalkstring(1)
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        Return Text
    End Function

End Class
