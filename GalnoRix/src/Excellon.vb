''' <summary>
''' Reads an Excellon drill file and turns it into an array of holes in millimetres. TextFileReader
''' loads the file as an ArrayList of lines, and ExcellonReader then walks that list in three
''' passes, each stopping at M30. The first pass counts tool definitions and coordinate lines and
''' picks the unit from M71 or M72, the second collects tool diameters, and the third builds one
''' Hole per coordinate line using the current tool. FormatLines normalises lines before the
''' coordinate tests, and CheckNumeric measures the numeric run after Y. Results go into the shared
''' NumberOfHoles and Holes, and the ExcellonProcessingTime budget makes either function give up
''' with a message and an empty result.
''' </summary>
Module Excellon

#Region "Structures"

    ''' <summary>
    ''' The parser in this module fills Diameter, X and Y in millimetres and Tool; Z keeps its default of 0.
    ''' </summary>
    Public Structure Hole
        '''<summary>
        '''Definiert den Durchmesser der Bohrung.
        '''</summary>
        Public Diameter As Decimal

        '''<summary>
        '''Definiert die X-Koordinate der Bohrung.
        '''</summary>
        Public X As Decimal

        '''<summary>
        '''Definiert die Y-Koordinate der Bohrung.
        '''</summary>
        Public Y As Decimal

        Public Z As Decimal

        '''<summary>
        '''Definiert das Werkzeug der Bohrung, wie die Datei es nennt (T1, T2, ...).
        '''</summary>
        Public Tool As String
    End Structure

#End Region

#Region "Functions"

    ''' <summary>
    ''' Reads the file line by line, without line terminators. If reading takes longer than
    ''' ExcellonProcessingTime ticks, it warns and returns an empty list. If opening or reading
    ''' throws, it shows a message naming the path and returns whatever lines were read so far.
    ''' </summary>
    Public Function TextFileReader(ByVal FilePath As String) As ArrayList
        Dim FileContent As New ArrayList
        Dim StringLine As String = ""
        Dim ProcessingStartTime As Long = DateTime.Now.Ticks

        Try
            Dim myFile As New IO.StreamReader(FilePath)
            Do
                StringLine = myFile.ReadLine
                If Not StringLine Is Nothing Then FileContent.Add(StringLine)

                '*************************************************************************************

                If DateTime.Now.Ticks > ProcessingStartTime + ExcellonProcessingTime Then
                    MsgBox(strExcellon(4), MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground)
                    myFile.Close()
                    FileContent.Clear()
                    Exit Do
                End If

                '*************************************************************************************

            Loop Until StringLine Is Nothing
            myFile.Close()

        Catch
            MsgBox(strExcellon(1) & FilePath & strExcellon(2), MsgBoxStyle.OkOnly)

        End Try

        Return FileContent
    End Function

    '''<summary>
    '''Diese Funktion 'parst' die vom 'StreamReader' bereit gestellte(n) Text-Datei,
    '''ermittelt die zu bohrenden Löcher und übergibt sie an die entsprechenden Funktionen.
    '''</summary>
    '''<param name="Source">ArrayList-String das den Inhalt der Excellon-Datei enthält.</param>
    Public Sub ExcellonReader(ByVal Source As ArrayList)

        ' One start time serves the whole method, so the ExcellonProcessingTime budget covers all
        ' three passes together rather than each pass on its own.
        Dim ProcessingStartTime As Long = DateTime.Now.Ticks

        Dim TempLineContent As String = ""
        ' Only the first pass changes this value, so the last M71 or M72 before M30 sets the
        ' scaling of every diameter and coordinate. Inch is used when neither code appears, and
        ' the codes only match a line that is exactly M71 or M72.
        Dim Function1 As Byte = 2 '1=mm, 2=inch
        Dim NumberOfHoleType As Integer = 0
        Dim HoleTypes() As Decimal
        Dim NumberOfHoleCoord As Integer = 0

        ' The shared results are cleared first, so a timeout or an exception in any pass leaves
        ' NumberOfHoles at 0 and Holes at Nothing.
        ActualPoint = 0
        PointNames = Nothing
        Point = Nothing
        NumberOfHoles = 0
        Holes = Nothing
        Dim NewHoles() As Hole
        Dim TempCounter As Integer
        Dim HoleTypeIndex As Integer = 0
        Dim HoleCoordIndex As Integer = 0
        Dim ToolIndex As Integer = 0

        '*****************************************************************************************
        'einen Pass machen mit detailieren Analysis das die Kopfdaten ausgewertet werden
        'und die Löcher gezählt werden.

        For Each TempLineContent In Source


            If TempLineContent = "M71" Then
                Function1 = 1
            End If
            If TempLineContent = "M72" Then
                Function1 = 2
            End If
            ' M30 ends the program; every pass stops there.
            If TempLineContent = "M30" Then Exit For

            TempLineContent = FormatLines(TempLineContent)
            ' A tool definition is a line that starts with T and a digit and contains C, such as
            ' T1C0.8. This pass only counts them.
            If InStr(TempLineContent, "T") = 1 Then
                If IsNumeric(Mid(TempLineContent, 2, 1)) Then
                    TempCounter = InStr(TempLineContent, "C")
                    If TempCounter > 0 Then
                        NumberOfHoleType += 1
                    End If
                End If
            End If


            ' A line counts as a coordinate when it has X followed by a digit (or a sign and a
            ' digit), contains Y, and the numeric run after Y reaches the end of the line. For
            ' X12500Y-5000, Y is at position 7 and CheckNumeric gives 5, so the line qualifies
            ' because 7 + 5 = 12, the line length. X100Y200T1 does not qualify.
            If InStr(TempLineContent, "X") = 1 Then
                If IsNumeric(Mid(TempLineContent, 2, 1)) Or IsNumeric(Mid(TempLineContent, 2, 2)) Then
                    TempCounter = InStr(TempLineContent, "Y")
                    If TempCounter > 0 Then
                        Dim NumericCheck As Integer = CheckNumeric(TempLineContent, TempCounter + 1)
                        If IsNumeric(Mid(TempLineContent, TempCounter + 1, NumericCheck)) Then
                            Dim PositionTest As Integer = TempCounter + NumericCheck
                            If TempLineContent.Length = PositionTest Then
                                NumberOfHoleCoord += 1
                            End If
                        End If
                    End If

                End If
            End If

            If DateTime.Now.Ticks > ProcessingStartTime + ExcellonProcessingTime Then
                MsgBox(strExcellon(4), MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground)
                NumberOfHoles = 0
                Holes = Nothing
                Exit Sub
            End If

        Next

        ' ReDim takes the upper bound, so each array gets one slot more than counted. Slot 0 stays
        ' unused, and the later passes fill from index 1, so valid holes sit at 1 to
        ' NumberOfHoles.
        ReDim HoleTypes(NumberOfHoleType)
        ReDim NewHoles(NumberOfHoleCoord)

        '*****************************************************************************************
        'Kopfdaten bearbeiten
        '*****************************************************************************************
        Try
            If NumberOfHoleCoord = 0 Then

            Else

                'Deals with all the header stuff

                For Each TempLineContent In Source
                    If TempLineContent = "M30" Then Exit For

                    TempLineContent = FormatLines(TempLineContent)

                    ' The k-th definition's value after C goes into HoleTypes(k). Because the
                    ' third pass looks diameters up by tool number, Tn gets the diameter of the
                    ' n-th definition, and a tool number beyond the count throws.
                    If InStr(TempLineContent, "T") = 1 Then
                        If IsNumeric(Mid(TempLineContent, 2, 1)) Or IsNumeric(Mid(TempLineContent, 2, 2)) Then

                            TempCounter = InStr(TempLineContent, "C")
                            If TempCounter > 0 Then
                                HoleTypeIndex += 1
                                HoleTypes(HoleTypeIndex) = STRINGFUNCTIONS.CDecIP(Mid(TempLineContent, TempCounter + 1))
                            End If
                        End If
                    End If
                    '*****************************************************************************************
                    If DateTime.Now.Ticks > ProcessingStartTime + ExcellonProcessingTime Then
                        MsgBox(strExcellon(4), MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground)
                        NumberOfHoles = 0
                        Holes = Nothing
                        Exit Sub
                    End If
                Next

                '*****************************************************************************************
                'Einen Pass machen mit detailieren Analize das die Koordinaten ausgewertet werden
                'Eine array erstellen und erst füllen.
                '*****************************************************************************************

                For Each TempLineContent In Source
                    If TempLineContent = "M30" Then Exit For
                    ' The T selection is read from the raw line. The inner loop body runs only
                    ' once. With a digit at position 2, it takes two characters from there, and
                    ' Val keeps their leading number: T1 and T1C0.8 give 1, T12 gives 12, and at
                    ' most two digits are used.
                    If InStr(TempLineContent, "T") = 1 Then
                        If IsNumeric(Mid(TempLineContent, 2, 1)) Or IsNumeric(Mid(TempLineContent, 2, 2)) Then
                            For i As Integer = 2 To TempLineContent.Length
                                If Not IsNumeric(Mid(TempLineContent, i, 1)) Then i -= 2
                                ToolIndex = CInt(Math.Abs(Fix(Val(Mid(TempLineContent, 2, i)))))
                                Exit For
                            Next
                        End If
                    End If

                    TempLineContent = FormatLines(TempLineContent)
                    If InStr(TempLineContent, "X") = 1 Then
                        If IsNumeric(Mid(TempLineContent, 2, 1)) Or IsNumeric(Mid(TempLineContent, 2, 2)) Then
                            Dim PunktMinusX As Integer = InStr(TempLineContent, "Y")
                            If PunktMinusX > 0 Then
                                If IsNumeric(Mid(TempLineContent, PunktMinusX + 1, CheckNumeric(TempLineContent, PunktMinusX + 1))) AndAlso TempLineContent.Length = PunktMinusX + CheckNumeric(TempLineContent, PunktMinusX + 1) Then
                                    HoleCoordIndex += 1

                                    'Hole Diameter
                                    NewHoles(HoleCoordIndex).Diameter = CDbl(HoleTypes(ToolIndex)) * If(Function1 = 2, 25.4, 1)
                                    NewHoles(HoleCoordIndex).Tool = "T" & ToolIndex
                                    ' Coordinates are taken as integers with four implied
                                    ' decimals. In inch mode, an X value of 12500 becomes 12500 ×
                                    ' 25.4 / 10000 = 31.75 mm. In metric mode, the same value
                                    ' becomes 1.25 mm.
                                    Select Case Function1
                                        Case 1
                                            NewHoles(HoleCoordIndex).X = STRINGFUNCTIONS.ValIP(Mid(TempLineContent, 2, PunktMinusX - 1)) / 10000
                                            NewHoles(HoleCoordIndex).Y = STRINGFUNCTIONS.ValIP(Mid(TempLineContent, PunktMinusX + 1)) / 10000
                                        Case 2
                                            NewHoles(HoleCoordIndex).X = STRINGFUNCTIONS.ValIP(Mid(TempLineContent, 2, PunktMinusX - 1)) * 25.4 / 10000
                                            NewHoles(HoleCoordIndex).Y = STRINGFUNCTIONS.ValIP(Mid(TempLineContent, PunktMinusX + 1)) * 25.4 / 10000
                                    End Select
                                End If
                            End If
                        End If
                    End If

                    '*****************************************************************************************
                    If DateTime.Now.Ticks > ProcessingStartTime + ExcellonProcessingTime Then

                        MsgBox(strExcellon(4), MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground)
                        NumberOfHoles = 0
                        Holes = Nothing
                        Exit Sub
                    End If

                Next
                '*****************************************************************************************
            End If
            '*****************************************************************************************

            If NumberOfHoleCoord > 10000 Then
                MsgBox(strExcellon(5), MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground)
                NumberOfHoles = 10000
            Else
                NumberOfHoles = NumberOfHoleCoord
            End If

            If NumberOfHoles = 0 Then
                Holes = Nothing
            Else
                Holes = NewHoles
            End If
        Catch
            ' Any exception in the passes ends here, including a tool number outside HoleTypes,
            ' and the shared results stay as they were reset at the start.
            MsgBox(strExcellon(3), MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground)
        End Try

    End Sub

    '''<summary>
    '''Gleicht die Koordinaten der Bohrlöcher in der Excellon-Datei an, um auftretende Fehler
    '''bei der Analyse zu minimieren.
    '''</summary>
    '''<param name="SourceLine">Angabe eines Stringwertes als Quelle der Information.</param>
    Public Function FormatLines(ByVal SourceLine As String) As String
        Dim Line As String = SourceLine

        ' Inserts a zero before a bare decimal point after X or Y, with or without a minus sign,
        ' so X.5Y-.25 becomes X0.5Y-0.25. ExcellonReader's tests can then find a digit, or a sign
        ' and a digit, right after X.
        If InStr(Line, "X.") <> 0 Then
            Line = Replace(Line, "X.", "X0.")
        End If

        If InStr(Line, "Y.") <> 0 Then
            Line = Replace(Line, "Y.", "Y0.")
        End If

        If InStr(Line, "X-.") <> 0 Then
            Line = Replace(Line, "X-.", "X-0.")
        End If

        If InStr(Line, "Y-.") <> 0 Then
            Line = Replace(Line, "Y-.", "Y-0.")
        End If

        Return Line
    End Function

    '''<summary>
    '''Analysiert die Koordinaten der Excellon-Datei, "parst" diese und liefert als
    '''Ergebnis die Anzahl der Zeichen, die bereits als eindeutiges Koordinatenpaar identifiziert wurden.
    '''</summary>
    '''<param name="Input">Eingabe der Koordinaten</param>
    '''<param name="StartPosition">Angabe des Startindexes für die Berechnung.</param>
    Public Function CheckNumeric(ByVal Input As String, ByVal StartPosition As Integer) As Integer
        Dim Counter As Integer = 0

        ' Counts the unbroken run of digits, minus signs, dots and commas from StartPosition,
        ' stopping at the first other character or past the end of the string. For X12500Y-5000
        ' from position 8 it returns 5. The run may mix signs and separators freely, so callers
        ' also apply IsNumeric to the counted text.
        For i As Integer = 0 To Input.Length
            Select Case Mid(Input, StartPosition + i, 1)
                Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "-", ".", ","
                    Counter += 1

                Case Else
                    Exit For

            End Select
        Next

        Return Counter
    End Function

#End Region

End Module
