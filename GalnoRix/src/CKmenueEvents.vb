' Handles clicks on an Excel context-menu button and turns them into per-channel settings for
' where measurement data goes in a worksheet. The click handler picks an action from the button
' caption. The actions show a channel summary, set or clear the start cell of the active channel,
' or move one of its four columns. Each action works on the channel in ExcelSystem.Aktiverkanal
' and reads and writes per-channel arrays in ExcelSystem and Variable. A parallel set of Old
' values records where header cells were last written, so the next action can find and blank them.
' Before anything is written, the two collision checks compare a column with the other channels'
' columns on the same workbook and sheet, and the set and delete actions end by raising
' update-request flags.
Option Strict Off
Option Explicit On
''' <summary>
''' Holds one command bar button whose Click event drives every action below. The button must be
''' assigned to the public WithEvents field from outside, because the constructor leaves it empty
''' and the handler is only attached once the field holds a button.
''' </summary>
Public Class CKmenueEvents
    '--------------------------------------------------------------------------------------------------'
    ' Deklarationen
    '--------------------------------------------------------------------------------------------------'
    Public WithEvents mevtbtnKontext As Microsoft.Office.Core.CommandBarButton

    '--------------------------------------------------------------------------------------------------'
    ' Sub btnKontextMenue_Click(ByVal Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean)
    ' Das Kontext-Menü Befehl in Excell soll eine Eintragung vornehmen
    '--------------------------------------------------------------------------------------------------'
    Private Sub mevtbtnKontext_Click(ByVal Ctrl As Microsoft.Office.Core.CommandBarButton, ByRef CancelDefault As Boolean) Handles mevtbtnKontext.Click
        Dim KanalNr As Integer = ExcelSystem.Aktiverkanal

        ' The caption alone decides the action, so each menu entry must carry exactly one of the
        ' ExcelStrings captions. A caption that matches none of them does nothing. Every called
        ' routine reads the active channel itself at the moment it runs.
        Select Case Ctrl.Caption
            ' This caption includes the channel number, built with Str. Str puts a leading space
            ' before a non-negative number, so for channel 2 the caption must be cBarKontextName0
            ' followed by " 2". The menu text has to be built the same way for this case to match.
            Case ExcelStrings.cBarKontextName0 & Str(ExcelSystem.Aktiverkanal) : Call InfoAusgeben(ExcelSystem.Aktiverkanal)
            ' Fixes the start cell at the active cell and lays out all four columns from there.
            Case ExcelStrings.cBarKontextName1 : Call Anfangszellesetzen()
            ' Messelementspaltesetzen stores the column once its checks pass, and copies it
            ' into the Old column afterwards. The element number passed is 1 to 4, not one of the
            ' 1, 2, 4, 8 codes of CollisionCheck.
            Case ExcelStrings.cBarKontextName2 : Call Messelementspaltesetzen(1)
            ' Moving the value, time or date column also raises the column update request here.
            ' Messelementspaltesetzen raises the same flag in its Finally block on every path.
            Case ExcelStrings.cBarKontextName3 : Call Messelementspaltesetzen(2) : Variable.lblSpaltenZoUpdateRequest = LEDein
            Case ExcelStrings.cBarKontextName4 : Call Messelementspaltesetzen(3) : Variable.lblSpaltenZoUpdateRequest = LEDein
            Case ExcelStrings.cBarKontextName5 : Call Messelementspaltesetzen(4) : Variable.lblSpaltenZoUpdateRequest = LEDein
            ' Removes the channel's header cells and returns all of its layout values to their
            ' unassigned state.
            Case ExcelStrings.cBarKontextName6 : Call Anfangszelleloeschen()
            ' Only sets the flag for showing the Excel form; no form is opened in this class.
            Case ExcelStrings.cBarKontextName7 : ExcelSystem.frmExcelShow = LEDein
        End Select
    End Sub

    '--------------------------------------------------------------------------------------------------'
    ' Stellt eine MessageBox mit den gesetzen Spalten ein
    '--------------------------------------------------------------------------------------------------'
    Public Sub InfoAusgeben(ByVal Kanal As Byte)
        ' Builds a single text for the given channel and shows it in an information box; no
        ' setting is changed.
        Dim MeldungString As String
        Dim ProzessorString As String
        Dim MessindexString As String
        Dim MesswertString As String
        Dim MesszeitString As String
        Dim MessdatumString As String

        ' Each flag picks one of two texts from Variable.strExcel: the first index of the pair
        ' when the flag equals LEDein, the second for any other value. The processor line uses
        ' 105/106, and the four column flags share 107/108.
        If Variable.ProzessorEnable(Kanal) = LEDein Then ProzessorString = Variable.strExcel(105) Else ProzessorString = Variable.strExcel(106)
        If Variable.blnMessindex(Kanal) = LEDein Then MessindexString = Variable.strExcel(107) Else MessindexString = Variable.strExcel(108)
        If Variable.blnMesswert(Kanal) = LEDein Then MesswertString = Variable.strExcel(107) Else MesswertString = Variable.strExcel(108)
        If Variable.blnMesszeit(Kanal) = LEDein Then MesszeitString = Variable.strExcel(107) Else MesszeitString = Variable.strExcel(108)
        If Variable.blnMessdatum(Kanal) = LEDein Then MessdatumString = Variable.strExcel(107) Else MessdatumString = Variable.strExcel(108)

        ' Both names empty means the channel has no start cell, as after Anfangszelleloeschen, so
        ' only the short text with the channel number is shown. If just one of the two names is
        ' empty, the full listing is still built.
        If Variable.ArbeitsWorkbook(Kanal) = "" And Variable.ArbeitsWorksheet(Kanal) = "" Then
            MeldungString = Variable.strExcel(109) + Kanal.ToString + Variable.strExcel(110)
        Else
            ' Lines are separated with vbCr. Each column number is followed directly by its enable
            ' text, and the last line shows the current measurement index of the channel.
            MeldungString = Variable.strExcel(109) + Kanal.ToString + vbCr + Variable.strExcel(111) + ProzessorString + vbCr + _
                            Variable.strExcel(112) + Variable.ArbeitsWorkbook(Kanal) + vbCr + Variable.strExcel(113) + Variable.ArbeitsWorksheet(Kanal) + vbCr + _
                            Variable.strExcel(114) + ExcelSystem.Anfangszeile(Kanal).ToString + vbCr + _
                            Variable.strExcel(115) + ExcelSystem.Messkanalspalte(Kanal).ToString + MessindexString + vbCr + _
                            Variable.strExcel(116) + ExcelSystem.Messwertspalte(Kanal).ToString + MesswertString + vbCr + _
                            Variable.strExcel(117) + ExcelSystem.Messzeitspalte(Kanal).ToString + MesszeitString + vbCr + _
                            Variable.strExcel(118) + ExcelSystem.Messdatumspalte(Kanal).ToString + MessdatumString + vbCr + _
                            Variable.strExcel(119) + ExcelSystem.MessungsIndex(Kanal).ToString + Variable.strExcel(120)
        End If
        ' Nachricht anzeigen
        MsgBox(MeldungString, MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
    End Sub

    '--------------------------------------------------------------------------------------------------'
    ' Function CollisionCheck(ByVal WB As Excel.Workbook, ByVal SH As Excel.Worksheet, ByVal Spalte As Integer) As Integer
    ' Exakter Test auf eine bereits durch Messung Kanal, Messwert, Zeit oder Datum velegte Spalte
    '--------------------------------------------------------------------------------------------------'
    Function CollisionCheck(ByVal WB As Microsoft.Office.Interop.Excel.Workbook, ByVal SH As Microsoft.Office.Interop.Excel.Worksheet, ByVal Spalte As Integer) As Integer
        ' Returns 0 when the column is free. Otherwise it returns an element code plus ten times
        ' the channel number of the other channel: 1 for its index column, 2 value, 4 time, 8
        ' date. Example: if channel 3 uses column 6 as its time column and Spalte is 6, the result
        ' is 4 + 10 * 3 = 34. Messelementspaltesetzen later splits that value into its two digits.
        Dim Kollisions As Integer = 0
        Dim Kollision = -1
        ' Channels are tried in ascending order, and the first match ends the loop. So only one
        ' collision is reported even if several channels use the column, and within one channel
        ' the index column is tested before value, time and date.
        For Kanal As Byte = EinsKanal To SechsKanal
            ' The active channel is skipped, so placing one of its own columns onto another of its
            ' own columns is not reported here.
            If Kanal <> ExcelSystem.Aktiverkanal Then
                ' A collision needs both the workbook name and the sheet name to equal the other
                ' channel's stored names. An unassigned channel has empty names and so never
                ' matches an open workbook.
                If WB.Name = Variable.ArbeitsWorkbook(Kanal) Then                       ' Wenn Arbeitsmappeübereinstimmt
                    If SH.Name = Variable.ArbeitsWorksheet(Kanal) Then                  ' Wenn Arbeitsblatt übereinstimmt
                        If Spalte = ExcelSystem.Messkanalspalte(Kanal) Then             ' Wenn Spalte übereinstimmt
                            Kollision = 1 + 10 * Kanal
                            Kollisions = Kollision
                            Exit For
                        ElseIf Spalte = ExcelSystem.Messwertspalte(Kanal) Then             ' Wenn Spalte übereinstimmt
                            Kollision = 2 + 10 * Kanal
                            Kollisions = Kollision
                            Exit For
                        ElseIf Spalte = ExcelSystem.Messzeitspalte(Kanal) Then             ' Wenn Spalte übereinstimmt
                            Kollision = 4 + 10 * Kanal
                            Kollisions = Kollision
                            Exit For
                        ElseIf Spalte = ExcelSystem.Messdatumspalte(Kanal) Then             ' Wenn Spalte übereinstimmt
                            Kollision = 8 + 10 * Kanal
                            Kollisions = Kollision
                            Exit For
                        End If
                    End If
                End If
            End If
        Next Kanal
        ' Kollisions stays 0 when no branch matched. Kollision only mirrors the value that is set
        ' on a match.
        Return Kollisions
    End Function


    '--------------------------------------------------------------------------------------------------'
    ' Function BlockCollisionCheck(ByVal WB As Excel.Workbook, ByVal SH As Excel.Worksheet, ByVal Spalte As Integer) As Integer
    ' Suche nach einer Messspalte ist die Spalte bereits reserviert?
    '--------------------------------------------------------------------------------------------------'
    Function BlockCollisionCheck(ByVal WB As Microsoft.Office.Interop.Excel.Workbook, ByVal SH As Microsoft.Office.Interop.Excel.Worksheet, ByVal Spalte As Integer) As String
        ' Returns "-1" when the block is free. Otherwise it returns the ExcelStrings texts of
        ' every other channel that collides, joined in channel order. Unlike CollisionCheck it
        ' does not stop at the first match, so two colliding channels give two texts in a row.
        Dim Kollisions As String = "-1"
        Dim Kollision = ""
        ' As in CollisionCheck, the active channel is skipped. Only channels stored for the same
        ' workbook and sheet names are tested.
        For Kanal As Byte = EinsKanal To SechsKanal
            If Kanal <> ExcelSystem.Aktiverkanal Then
                If WB.Name = Variable.ArbeitsWorkbook(Kanal) Then                       ' Wenn Arbeitsmappeübereinstimmt
                    If SH.Name = Variable.ArbeitsWorksheet(Kanal) Then                  ' Wenn Arbeitsblatt übereinstimmt
                        ' Tests the whole block a start cell would occupy: Spalte itself and
                        ' Spalte plus each of the offsets EinsProzessor, ZweiProzessoren and
                        ' DreiProzessoren. Each of these is compared with all four columns of the
                        ' other channel. Anfangszellesetzen places the columns at Spalte to Spalte
                        ' + 3. So with offsets of 1, 2 and 3, start column 5 would be rejected if
                        ' another channel on that sheet used any column from 5 to 8.
                        If Spalte = ExcelSystem.Messkanalspalte(Kanal) Or _
                           Spalte = ExcelSystem.Messwertspalte(Kanal) Or _
                           Spalte = ExcelSystem.Messzeitspalte(Kanal) Or _
                           Spalte = ExcelSystem.Messdatumspalte(Kanal) Or _
                           Spalte + EinsProzessor = ExcelSystem.Messkanalspalte(Kanal) Or _
                           Spalte + EinsProzessor = ExcelSystem.Messwertspalte(Kanal) Or _
                           Spalte + EinsProzessor = ExcelSystem.Messzeitspalte(Kanal) Or _
                           Spalte + EinsProzessor = ExcelSystem.Messdatumspalte(Kanal) Or _
                           Spalte + ZweiProzessoren = ExcelSystem.Messkanalspalte(Kanal) Or _
                           Spalte + ZweiProzessoren = ExcelSystem.Messwertspalte(Kanal) Or _
                           Spalte + ZweiProzessoren = ExcelSystem.Messzeitspalte(Kanal) Or _
                           Spalte + ZweiProzessoren = ExcelSystem.Messdatumspalte(Kanal) Or _
                           Spalte + DreiProzessoren = ExcelSystem.Messkanalspalte(Kanal) Or _
                           Spalte + DreiProzessoren = ExcelSystem.Messwertspalte(Kanal) Or _
                           Spalte + DreiProzessoren = ExcelSystem.Messzeitspalte(Kanal) Or _
                           Spalte + DreiProzessoren = ExcelSystem.Messdatumspalte(Kanal) Then
                            ' Each colliding channel adds its own text once, because the loop
                            ' visits each channel only once.
                            Select Case Kanal
                                Case EinsKanal : Kollision += ExcelStrings.strCollisionCheck_K1
                                Case ZweiKanal : Kollision += ExcelStrings.strCollisionCheck_K2
                                Case DreiKanal : Kollision += ExcelStrings.strCollisionCheck_K3
                                Case VierKanal : Kollision += ExcelStrings.strCollisionCheck_K4
                                Case FuenfKanal : Kollision += ExcelStrings.strCollisionCheck_K5
                                Case SechsKanal : Kollision += ExcelStrings.strCollisionCheck_K6
                            End Select
                        End If
                    End If
                End If
            End If
        Next Kanal

        ' An empty accumulation means no other channel collided, so the "-1" marker is returned.
        ' Callers compare against "-1" to tell a free block from a reserved one.
        If Kollision <> "" Then Kollisions = Kollision
        Return Kollisions
    End Function


    '--------------------------------------------------------------------------------------------------'
    ' Sub Anfangszellesetzen()
    ' Legt die Position fest wo ab wann die messwerte beginnnen sollen
    '--------------------------------------------------------------------------------------------------'
    Public Sub Anfangszellesetzen()

        '-----------------------------------------------------------------------------------'
        ' deklaration des interen Funktionsvariabele
        '-----------------------------------------------------------------------------------'
        Dim Kollisions As Integer
        Dim myWb As Microsoft.Office.Interop.Excel.Workbook                         ' Variabele für eine Arbeitsmappe
        Dim myWs As Microsoft.Office.Interop.Excel.Worksheet                        ' Variabele für ein Arbeitsblatt

        Dim VorholString As String
        Dim CollisionMeldung As String

        ' The workbook and sheet lists are refreshed first, using the active workbook's Name. This
        ' needs an open active workbook.
        Call ExcelSystem.WorkbookListUpdate()
        Call ExcelSystem.WorksheetListUpdate(ExcelSystem.myExcelApp.ActiveWorkbook.Name)

        '-----------------------------------------------------------------------------------'
        ' hole den aktuelle Kanal
        '-----------------------------------------------------------------------------------'
        Dim Kanal As Byte = ExcelSystem.Aktiverkanal

        ' Prefix of every header text this channel writes: the text in strMDIMain(147) followed by
        ' the channel number, for example that text plus "2" for channel 2. The same prefix is
        ' used to recognise this channel's old headers when they are blanked.
        VorholString = Variable.strMDIMain(147) & Kanal.ToString

        '-----------------------------------------------------------------------------------'
        ' sind Messergebnise vorhanden dann warnung
        '-----------------------------------------------------------------------------------'
        If ExcelSystem.MessungsIndex(Kanal) <> NullIndex Then

            ' A measurement index other than NullIndex means data was already recorded for this
            ' channel, so the user must confirm with Yes. Answering No leaves every setting and
            ' cell untouched. Kollisions only holds the button result here.
            Kollisions = MsgBox(Variable.strExcel(53), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.MsgBoxSetForeground)
            If Kollisions = vbNo Then Exit Sub
        End If

        '-----------------------------------------------------------------------------------'
        ' hole die Variabelen für das aktuelle Applikationsobjekt
        '-----------------------------------------------------------------------------------'
        With ExcelSystem.myExcelApp

            '-----------------------------------------------------------------------------------'
            ' Zielarbeitsmappe aktualisieren wenn Arbeitsblatt einen nicht leeren Namen enthhält
            '-----------------------------------------------------------------------------------'
            myWb = .ActiveWorkbook
            ' The checks and headers refer to the sheet that is active in the active workbook when
            ' the menu entry is chosen.
            myWs = myWb.ActiveSheet
            ' The block check runs before any stored value changes. A rejected start cell
            ' therefore keeps the previous layout and its header cells intact.
            CollisionMeldung = BlockCollisionCheck(myWb, myWs, .ActiveCell.Column)

            If CollisionMeldung <> "-1" Then
                MsgBox(ExcelStrings.msgBoxGewaehlteBereich & CollisionMeldung & ExcelStrings.msgBoxReserviert1, MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
                Exit Sub
            End If

            '-----------------------------------------------------------------------------------'
            ' Arbeitsmappe finden und Startwert für die Spalte setzen
            '-----------------------------------------------------------------------------------'
            Variable.ArbeitsWorkbook(Kanal) = myWb.Name
            Variable.ArbeitsWorksheet(Kanal) = myWs.Name
            ' Row and column come from the active cell. The row becomes the header row shared by
            ' all four columns.
            ExcelSystem.Anfangszeile(Kanal) = .ActiveCell.Row
            ExcelSystem.Anfangsspalte(Kanal) = .ActiveCell.Column

            '-----------------------------------------------------------------------------------'
            ' wenn noch ein anderer Messkanal an selber Stelle
            ' Spalten frei machen und löschen
            '-----------------------------------------------------------------------------------'
            If Not Variable.ArbeitsWorksheetOld(Kanal) Is Nothing Then
                ' Cleanup runs only if this channel has written headers before. The Old sheet name
                ' is Nothing before the first assignment and empty after Anfangszelleloeschen, and
                ' both cases skip the loops.
                If Variable.ArbeitsWorksheetOld(Kanal) <> "" Then
                    ' Every sheet of every open workbook is checked at the old row and old
                    ' columns, because the old headers may sit on another sheet or workbook. A
                    ' cell is blanked only if it still holds exactly the header text this channel
                    ' wrote, so cells overwritten by the user or by another channel stay as they
                    ' are. The loops reuse myWb and myWs, but the code after them works on
                    ' ActiveSheet instead.
                    For Each myWb In .Workbooks
                        For Each myWs In myWb.Worksheets

                            If myWs.Cells(ExcelSystem.AnfangszeileOld(Kanal), ExcelSystem.MesskanalspalteOld(Kanal)).Value = VorholString & Variable.strExcel(79) Then
                                myWs.Cells(ExcelSystem.AnfangszeileOld(Kanal), ExcelSystem.MesskanalspalteOld(Kanal)).Value = ""
                            End If
                            If myWs.Cells(ExcelSystem.AnfangszeileOld(Kanal), ExcelSystem.MesswertspalteOld(Kanal)).Value = VorholString & Variable.strExcel(80) Then
                                myWs.Cells(ExcelSystem.AnfangszeileOld(Kanal), ExcelSystem.MesswertspalteOld(Kanal)).Value = ""
                            End If
                            If myWs.Cells(ExcelSystem.AnfangszeileOld(Kanal), ExcelSystem.MesszeitspalteOld(Kanal)).Value = VorholString & Variable.strExcel(81) Then
                                myWs.Cells(ExcelSystem.AnfangszeileOld(Kanal), ExcelSystem.MesszeitspalteOld(Kanal)).Value = ""
                            End If
                            If myWs.Cells(ExcelSystem.AnfangszeileOld(Kanal), ExcelSystem.MessdatumspalteOld(Kanal)).Value = VorholString & Variable.strExcel(82) Then
                                myWs.Cells(ExcelSystem.AnfangszeileOld(Kanal), ExcelSystem.MessdatumspalteOld(Kanal)).Value = ""
                            End If
                        Next myWs
                    Next myWb
                End If
            End If

            '-----------------------------------------------------------------------------------'
            ' setzte alle weitere Eintragungen
            '-----------------------------------------------------------------------------------'
            ExcelSystem.Messkanalspalte(Kanal) = ExcelSystem.Anfangsspalte(Kanal)
            ' Columns are consecutive from the start column. A start cell in column 5 gives index
            ' 5, value 6, time 7 and date 8, which is the block BlockCollisionCheck tested.
            ExcelSystem.Messwertspalte(Kanal) = ExcelSystem.Messkanalspalte(Kanal) + 1
            ExcelSystem.Messzeitspalte(Kanal) = ExcelSystem.Messwertspalte(Kanal) + 1
            ExcelSystem.Messdatumspalte(Kanal) = ExcelSystem.Messzeitspalte(Kanal) + 1
            ' Resetting the measurement index restarts recording at the new position.
            ExcelSystem.MessungsIndex(Kanal) = NullIndex

            '-----------------------------------------------------------------------------------'
            ' Kopf MessIndex anzeigen
            '-----------------------------------------------------------------------------------'
            ' hole den Position
            '-----------------------------------------------------------------------------------'
            With .ActiveSheet.Cells(ExcelSystem.Anfangszeile(Kanal), ExcelSystem.Messkanalspalte(Kanal))
                '-----------------------------------------------------------------------------------'
                ' zentriere
                '-----------------------------------------------------------------------------------'
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
                ' Headers are written to the active sheet at the start row. Their texts, the
                ' prefix followed by strExcel(79) to strExcel(82), are exactly the values the
                ' cleanup loop compares against on the next call.
                .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
                ' setze eintragung der kopfes
                .Value = VorholString & Variable.strExcel(79)
            End With

            '-----------------------------------------------------------------------------------'
            ' Kopf MessWert anzeigen
            '-----------------------------------------------------------------------------------'
            ' hole den Position
            '-----------------------------------------------------------------------------------'
            With .ActiveSheet.Cells(ExcelSystem.Anfangszeile(Kanal), ExcelSystem.Messwertspalte(Kanal))
                '-----------------------------------------------------------------------------------'
                ' zentriere
                '-----------------------------------------------------------------------------------'
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
                ' The value header sits one column to the right of the index header.
                .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
                ' setze eintragung der kopfes
                .Value = VorholString & Variable.strExcel(80)
            End With

            '-----------------------------------------------------------------------------------'
            ' Kopf MessZeit anzeigen
            '-----------------------------------------------------------------------------------'
            ' hole den Position
            '-----------------------------------------------------------------------------------'
            With .ActiveSheet.Cells(ExcelSystem.Anfangszeile(Kanal), ExcelSystem.Messzeitspalte(Kanal))
                '-----------------------------------------------------------------------------------'
                ' zentriere
                '-----------------------------------------------------------------------------------'
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
                .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
                ' setze eintragung der kopfes
                .Value = VorholString & Variable.strExcel(81)
            End With

            '-----------------------------------------------------------------------------------'
            ' Kopf MessDatum anzeigen
            '-----------------------------------------------------------------------------------'
            ' hole den Position
            '-----------------------------------------------------------------------------------'
            With .ActiveSheet.Cells(ExcelSystem.Anfangszeile(Kanal), ExcelSystem.Messdatumspalte(Kanal))
                '-----------------------------------------------------------------------------------'
                ' zentriere
                '-----------------------------------------------------------------------------------'
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
                ' The date header fills the last column of the block.
                .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
                ' setze eintragung der kopfes
                .Value = VorholString & Variable.strExcel(82)
            End With

            '-----------------------------------------------------------------------------------'
            ' Excel Freigeben
            '-----------------------------------------------------------------------------------'
        End With

        '-----------------------------------------------------------------------------------'
        ' setze den Aufnahmeschalter
        '-----------------------------------------------------------------------------------'
        Variable.blnExcelAktiviert(Kanal) = LEDein

        '-----------------------------------------------------------------------------------'
        Variable.ArbeitsWorkbookOld(Kanal) = Variable.ArbeitsWorkbook(Kanal)
        ' This snapshot into the Old arrays must come after the headers are written, because it
        ' records where they are. The next set, delete or column move can then find and blank
        ' them. AnfangsValueOld keeps the prefix that was used.
        Variable.ArbeitsWorksheetOld(Kanal) = Variable.ArbeitsWorksheet(Kanal)
        ExcelSystem.AnfangszeileOld(Kanal) = ExcelSystem.Anfangszeile(Kanal)
        ExcelSystem.AnfangsspalteOld(Kanal) = ExcelSystem.Anfangsspalte(Kanal)
        ExcelSystem.AnfangsValueOld(Kanal) = VorholString
        ExcelSystem.MesskanalspalteOld(Kanal) = ExcelSystem.Messkanalspalte(Kanal)
        ExcelSystem.MesswertspalteOld(Kanal) = ExcelSystem.Messwertspalte(Kanal)
        ExcelSystem.MesszeitspalteOld(Kanal) = ExcelSystem.Messzeitspalte(Kanal)
        ExcelSystem.MessdatumspalteOld(Kanal) = ExcelSystem.Messdatumspalte(Kanal)


        ' Requests refreshes of the workbook, sheet, row, column, measurement and enable items
        ' named by each flag. This routine only sets the flags and never clears them.
        Variable.lblWbUpdateRequest = LEDein
        Variable.lblShtUpdateRequest = LEDein
        Variable.lblZeileUpdateRequest = LEDein
        Variable.lblSpaltenZoUpdateRequest = LEDein
        Variable.lblMessungUpdateRequest = LEDein
        Variable.chkExcelAktiviertUpdateRequest = LEDein

    End Sub


    '--------------------------------------------------------------------------------------------------'
    ' Sub Anfangszelleloeschen()
    ' Löscht die Position wo ab wann die messwerte beginnnen sollen
    '--------------------------------------------------------------------------------------------------'
    Public Sub Anfangszelleloeschen()


        '-----------------------------------------------------------------------------------'
        ' deklaration des interen Funktionsvariabele
        '-----------------------------------------------------------------------------------'
        Dim Kollisions As Integer
        Dim myWb As Microsoft.Office.Interop.Excel.Workbook
        Dim myWs As Microsoft.Office.Interop.Excel.Worksheet
        Dim VorholString As String

        ' Same opening as Anfangszellesetzen: refresh the lists, build the channel prefix and ask
        ' for confirmation if measurements exist. No collision check is made, because nothing new
        ' is placed on the sheet.
        Call ExcelSystem.WorkbookListUpdate()
        Call ExcelSystem.WorksheetListUpdate(ExcelSystem.myExcelApp.ActiveWorkbook.Name)
        '-----------------------------------------------------------------------------------'
        ' hole den aktuelle Kanal
        '-----------------------------------------------------------------------------------'
        Dim Kanal As Byte = ExcelSystem.Aktiverkanal

        VorholString = Variable.strMDIMain(147) & Kanal.ToString

        '-----------------------------------------------------------------------------------'
        ' sind Messergebnise vorhanden dann warnung
        '-----------------------------------------------------------------------------------'
        If ExcelSystem.MessungsIndex(Kanal) <> NullIndex Then

            ' Answering No keeps the layout and the header cells unchanged.
            Kollisions = MsgBox(Variable.strExcel(53), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.MsgBoxSetForeground)
            If Kollisions = vbNo Then Exit Sub
        End If

        '-----------------------------------------------------------------------------------'
        ' hole die Variabelen für das aktuelle Applikationsobjekt
        '-----------------------------------------------------------------------------------'
        With ExcelSystem.myExcelApp

            '-----------------------------------------------------------------------------------'
            ' Zielarbeitsmappe aktualisieren wenn Arbeitsblatt einen nicht leeren Namen enthhält
            '-----------------------------------------------------------------------------------'
            myWb = .ActiveWorkbook
            myWs = myWb.ActiveSheet

            '-----------------------------------------------------------------------------------'
            ' Arbeitsmappe finden und Startwert für die Spalte setzen
            '-----------------------------------------------------------------------------------'
            Variable.ArbeitsWorkbook(Kanal) = myWb.Name
            Variable.ArbeitsWorksheet(Kanal) = myWs.Name
            ExcelSystem.Anfangszeile(Kanal) = .ActiveCell.Row
            ExcelSystem.Anfangsspalte(Kanal) = .ActiveCell.Column

            '-----------------------------------------------------------------------------------'
            ' wenn noch ein anderer Messkanal an selber Stelle
            ' Spalten frei machen und löschen
            '-----------------------------------------------------------------------------------'
            If Not Variable.ArbeitsWorksheetOld(Kanal) Is Nothing Then
                ' Only headers from an earlier setup are removed. After a previous deletion the
                ' Old sheet name is empty, so the loops are skipped.
                If Variable.ArbeitsWorksheetOld(Kanal) <> "" Then
                    ' Blanks this channel's four header cells at the old row wherever they are
                    ' found in any open workbook. It uses the same exact-text test as
                    ' Anfangszellesetzen.
                    For Each myWb In .Workbooks
                        For Each myWs In myWb.Worksheets

                            If myWs.Cells(ExcelSystem.AnfangszeileOld(Kanal), ExcelSystem.MesskanalspalteOld(Kanal)).Value = VorholString & Variable.strExcel(79) Then
                                myWs.Cells(ExcelSystem.AnfangszeileOld(Kanal), ExcelSystem.MesskanalspalteOld(Kanal)).Value = ""
                            End If
                            If myWs.Cells(ExcelSystem.AnfangszeileOld(Kanal), ExcelSystem.MesswertspalteOld(Kanal)).Value = VorholString & Variable.strExcel(80) Then
                                myWs.Cells(ExcelSystem.AnfangszeileOld(Kanal), ExcelSystem.MesswertspalteOld(Kanal)).Value = ""
                            End If
                            If myWs.Cells(ExcelSystem.AnfangszeileOld(Kanal), ExcelSystem.MesszeitspalteOld(Kanal)).Value = VorholString & Variable.strExcel(81) Then
                                myWs.Cells(ExcelSystem.AnfangszeileOld(Kanal), ExcelSystem.MesszeitspalteOld(Kanal)).Value = ""
                            End If
                            If myWs.Cells(ExcelSystem.AnfangszeileOld(Kanal), ExcelSystem.MessdatumspalteOld(Kanal)).Value = VorholString & Variable.strExcel(82) Then
                                myWs.Cells(ExcelSystem.AnfangszeileOld(Kanal), ExcelSystem.MessdatumspalteOld(Kanal)).Value = ""
                            End If
                        Next myWs
                    Next myWb
                End If
            End If

            '-----------------------------------------------------------------------------------'
            ' setzte alle weitere Eintragungen
            '-----------------------------------------------------------------------------------'
            ExcelSystem.Messkanalspalte(Kanal) = NullIndex
            ExcelSystem.Messwertspalte(Kanal) = NullIndex
            ExcelSystem.Messzeitspalte(Kanal) = NullIndex
            ExcelSystem.Messdatumspalte(Kanal) = NullIndex
            ExcelSystem.MessungsIndex(Kanal) = NullIndex
            '-----------------------------------------------------------------------------------'
            ' Excel Freigeben
            '-----------------------------------------------------------------------------------'
        End With

        '-----------------------------------------------------------------------------------'
        ' stellt die Initialwerte vor laden der worksheets wieder her
        '-----------------------------------------------------------------------------------'
        Variable.blnExcelAktiviert(Kanal) = LEDaus
        ' The channel returns to its unassigned state: empty names, which InfoAusgeben reads as no
        ' start cell, row Nix, start column 0 and every column NullIndex. The recording switch was
        ' turned off just before.
        Variable.ArbeitsWorkbook(Kanal) = ""
        Variable.ArbeitsWorksheet(Kanal) = ""
        ExcelSystem.Anfangszeile(Kanal) = Nix
        ExcelSystem.Anfangsspalte(Kanal) = 0
        ExcelSystem.Messkanalspalte(Kanal) = NullIndex
        ExcelSystem.Messwertspalte(Kanal) = NullIndex
        ExcelSystem.Messzeitspalte(Kanal) = NullIndex
        ExcelSystem.Messdatumspalte(Kanal) = NullIndex

        '-----------------------------------------------------------------------------------'
        Variable.ArbeitsWorkbookOld(Kanal) = Variable.ArbeitsWorkbook(Kanal)
        ' Copying the reset values into the Old arrays leaves the Old sheet name empty. A later
        ' Anfangszellesetzen or delete then skips header cleanup for this channel.
        Variable.ArbeitsWorksheetOld(Kanal) = Variable.ArbeitsWorksheet(Kanal)
        ExcelSystem.AnfangszeileOld(Kanal) = ExcelSystem.Anfangszeile(Kanal)
        ExcelSystem.AnfangsspalteOld(Kanal) = ExcelSystem.Anfangsspalte(Kanal)
        ExcelSystem.AnfangsValueOld(Kanal) = VorholString
        ExcelSystem.MesskanalspalteOld(Kanal) = ExcelSystem.Messkanalspalte(Kanal)
        ExcelSystem.MesswertspalteOld(Kanal) = ExcelSystem.Messwertspalte(Kanal)
        ExcelSystem.MesszeitspalteOld(Kanal) = ExcelSystem.Messzeitspalte(Kanal)
        ExcelSystem.MessdatumspalteOld(Kanal) = ExcelSystem.Messdatumspalte(Kanal)

        ' Same refresh requests as after setting the start cell.
        Variable.lblWbUpdateRequest = LEDein
        Variable.lblShtUpdateRequest = LEDein
        Variable.lblZeileUpdateRequest = LEDein
        Variable.lblSpaltenZoUpdateRequest = LEDein
        Variable.lblMessungUpdateRequest = LEDein
        Variable.chkExcelAktiviertUpdateRequest = LEDein

    End Sub

    '--------------------------------------------------------------------------------------------------'
    ' Sub Messelementspaltesetzen(ByVal Element As Byte)
    ' Legt die Spalte fest wo das jeweilge Messelement abgelegt wird
    '--------------------------------------------------------------------------------------------------'
    Public Sub Messelementspaltesetzen(ByVal Element As Byte)
        Dim MeldungString As String = ""
        Dim myWb As Microsoft.Office.Interop.Excel.Workbook
        Dim myWs As Microsoft.Office.Interop.Excel.Worksheet
        Dim VorholString As String
        Dim CollisionMeldung As Integer
        Dim Kanal As Integer = ExcelSystem.Aktiverkanal

        ' Header prefix, built the same way as in Anfangszellesetzen so that the old headers can
        ' be recognised.
        VorholString = Variable.strMDIMain(147) & Kanal.ToString

        ' Everything runs inside Try. Any failure, such as a channel with no stored names or a
        ' stored workbook that is no longer open, ends in the message asking for the start cell
        ' first. The Finally block raises the column update request on every path, including the
        ' early Exit Sub returns.
        Try
            '-----------------------------------------------------------------------------------'
            ' Zielarbeitsmappe aktualisieren wenn Arbeitsblatt einen nicht leeren Namen enthhält

            myWb = ExcelSystem.myExcelApp.Workbooks.Item(Variable.ArbeitsWorkbook(Kanal))
            ' The target sheet is the one stored for the channel by Anfangszellesetzen, not
            ' necessarily the active one. Item throws when a name is not found, which leads to the
            ' Catch.
            myWs = myWb.Worksheets.Item(Variable.ArbeitsWorksheet(Kanal))

            '----------------------------------------------------------------------
            ' prüfe die WorkBook und das WorkSheet
            ' ob die vorgegebene WorkBook aktiv ist
            ' ob das vorgegebene WorkSheet aktiv ist
            ' wenn eins dieser objekte nicht aktiv sind
            ' wird eine warnung ohne konsequenzenausgegeben
            ' mit hinweis auf tun
            ' wie kam es dazu
            ' welcfhes Objektsystem ist Aktuel
            '----------------------------------------------------------------------
            If myWb IsNot ExcelSystem.myExcelApp.ActiveWorkbook Or _
               myWs IsNot ExcelSystem.myExcelApp.ActiveSheet Then

                ' Shown when the stored workbook or sheet is not the active one. The Information
                ' style gives only an OK button, so the routine goes on to the collision check
                ' after the message is closed.
                Select Case MsgBox(ExcelStrings.msgBoxAlleElemente & _
                                    Variable.ArbeitsWorksheet(Kanal) & _
                                    ExcelStrings.msgBoxArbeitsblattes & _
                                    Variable.ArbeitsWorkbook(Kanal) & _
                                    ExcelStrings.msgBoxDefiniert, MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
                    Case vbOK
                    Case vbCancel
                        Exit Sub
                End Select
            End If

            '----------------------------------------------------------------------
            ' kollitionsscontrolle
            '----------------------------------------------------------------------
            CollisionMeldung = CollisionCheck(myWb, myWs, ExcelSystem.myExcelApp.ActiveCell.Column)

            ' The active cell's column is tested against the other channels' columns on the stored
            ' workbook and sheet. A positive code is split by digit. For 34, Mid(..., 2, 1) gives
            ' "4", the other channel's element, and Mid(..., 1, 1) gives "3", its channel number,
            ' which is added to the message.
            If CollisionMeldung > 0 Then
                Dim FarbCodeString As String
                FarbCodeString = Mid(CollisionMeldung.ToString, 2, 1)
                ' The element digit is a string compared with numeric constants, and Option Strict
                ' Off lets Select Case convert between them. A digit matching none of the four
                ' leaves MeldungString empty, so only the channel number and the reserved text are
                ' shown.
                Select Case FarbCodeString
                    Case EinsProzessor : MeldungString = ExcelStrings.msgBoxSpalteMesskanal
                    Case ZweiProzessoren : MeldungString = ExcelStrings.msgBoxSpalteMesswert
                    Case VierProzessoren : MeldungString = ExcelStrings.msgBoxSpalteMesszeit
                    Case AchtProzessoren : MeldungString = ExcelStrings.msgBoxSpalteDatum
                End Select
                MeldungString = MeldungString & Mid(CollisionMeldung.ToString, 1, 1) + ExcelStrings.msgBoxReserviert
                MsgBox(MeldungString, MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
                Exit Sub
            End If

            ' Only the column of the chosen element changes; the start row and the other three
            ' columns keep their values. After such a move the four columns no longer have to be
            ' consecutive.
            Select Case Element
                Case EinsProzessor : ExcelSystem.Messkanalspalte(Kanal) = ExcelSystem.myExcelApp.ActiveCell.Column
                Case ZweiProzessoren : ExcelSystem.Messwertspalte(Kanal) = ExcelSystem.myExcelApp.ActiveCell.Column
                Case DreiProzessoren : ExcelSystem.Messzeitspalte(Kanal) = ExcelSystem.myExcelApp.ActiveCell.Column
                Case VierProzessoren : ExcelSystem.Messdatumspalte(Kanal) = ExcelSystem.myExcelApp.ActiveCell.Column
            End Select

            '-----------------------------------------------------------------------------------'
            ' wenn noch ein anderer Messkanal an selber Stelle
            ' Spalte frei machen und löschen
            '-----------------------------------------------------------------------------------'
            If Not Variable.ArbeitsWorksheetOld(Kanal) Is Nothing Then
                ' The element's old header is blanked only in the stored sheet myWs, at the old
                ' start row and the element's old column, and only if it still holds this
                ' channel's header text. This must run before the Old column is updated below,
                ' otherwise the old position would be lost.
                If Variable.ArbeitsWorksheetOld(Kanal) <> "" Then
                    Select Case Element
                        Case EinsProzessor
                            If myWs.Cells(ExcelSystem.AnfangszeileOld(Kanal), ExcelSystem.MesskanalspalteOld(Kanal)).Value = VorholString & ExcelStrings.strMessIndex Then
                                myWs.Cells(ExcelSystem.AnfangszeileOld(Kanal), ExcelSystem.MesskanalspalteOld(Kanal)).Value = ""
                            End If
                        Case ZweiProzessoren
                            If myWs.Cells(ExcelSystem.AnfangszeileOld(Kanal), ExcelSystem.MesswertspalteOld(Kanal)).Value = VorholString & ExcelStrings.strMessWert Then
                                myWs.Cells(ExcelSystem.AnfangszeileOld(Kanal), ExcelSystem.MesswertspalteOld(Kanal)).Value = ""
                            End If
                        Case DreiProzessoren
                            If myWs.Cells(ExcelSystem.AnfangszeileOld(Kanal), ExcelSystem.MesszeitspalteOld(Kanal)).Value = VorholString & ExcelStrings.strMessZeit Then
                                myWs.Cells(ExcelSystem.AnfangszeileOld(Kanal), ExcelSystem.MesszeitspalteOld(Kanal)).Value = ""
                            End If
                        Case VierProzessoren
                            If myWs.Cells(ExcelSystem.AnfangszeileOld(Kanal), ExcelSystem.MessdatumspalteOld(Kanal)).Value = VorholString & ExcelStrings.strMessDatum Then
                                myWs.Cells(ExcelSystem.AnfangszeileOld(Kanal), ExcelSystem.MessdatumspalteOld(Kanal)).Value = ""
                            End If
                    End Select
                End If
            End If

            '-----------------------------------------------------------------------------------'
            ' Kopf des Messelements anzeigen
            '-----------------------------------------------------------------------------------'
            ' hole den Position
            '-----------------------------------------------------------------------------------'
            With myWs.Cells(ExcelSystem.Anfangszeile(Kanal), ExcelSystem.myExcelApp.ActiveCell.Column)
                '-----------------------------------------------------------------------------------'
                ' zentriere
                '-----------------------------------------------------------------------------------'
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
                ' The new header goes into the stored sheet at the start row and the active cell's
                ' column, which is the column just assigned.
                .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
                ' setze eintragung der kopfes
                Select Case Element
                    Case EinsProzessor : .Value = VorholString & ExcelStrings.strMessIndex
                    Case ZweiProzessoren : .Value = VorholString & ExcelStrings.strMessWert
                    Case DreiProzessoren : .Value = VorholString & ExcelStrings.strMessZeit
                    Case VierProzessoren : .Value = VorholString & ExcelStrings.strMessDatum
                End Select

            End With

            Select Case Element
                ' Recording the new column as Old lets the next move of this element find and
                ' blank the header just written.
                Case EinsProzessor : ExcelSystem.MesskanalspalteOld(Kanal) = ExcelSystem.Messkanalspalte(Kanal)
                Case ZweiProzessoren : ExcelSystem.MesswertspalteOld(Kanal) = ExcelSystem.Messwertspalte(Kanal)
                Case DreiProzessoren : ExcelSystem.MesszeitspalteOld(Kanal) = ExcelSystem.Messzeitspalte(Kanal)
                Case VierProzessoren : ExcelSystem.MessdatumspalteOld(Kanal) = ExcelSystem.Messdatumspalte(Kanal)
            End Select
            '-----------------------------------------------------------------------------------'
            ' Excel Freigeben
            '-----------------------------------------------------------------------------------'
        Catch ex As Exception
            ' Any exception, from the lookups or from a cell access, gets this single message.
            ' Settings changed before the failure are kept.
            MsgBox(ExcelStrings.msgBoxErstAnfangszelle, MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
        Finally
            ' Runs on every exit path, so the column update request is raised even after a
            ' collision, a declined check or an error.
            Variable.lblSpaltenZoUpdateRequest = LEDein
        End Try
    End Sub


    '--------------------------------------------------------------------------------------------------'
    ' Sub New()
    ' Leerkonstruktor
    '--------------------------------------------------------------------------------------------------'
    Public Sub New()
    End Sub

    '--------------------------------------------------------------------------------------------------'
    ' Sub Finalize()
    ' freigabe
    '--------------------------------------------------------------------------------------------------'
    Protected Overloads Overrides Sub Finalize()
        Try
            ' Setting the WithEvents field to Nothing also detaches its Click handler. Any
            ' exception during finalization is swallowed so that it cannot escape the finalizer.
            mevtbtnKontext = Nothing
        Catch ex As Exception

        End Try
    End Sub

End Class
