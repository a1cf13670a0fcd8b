Partial Module STEUERFUNKTION

    ''' <summary>
    ''' Keyboard output of one capture (ProcessCapture): types prefix, strKeyData and suffix of the
    ''' channel in Stelle into the target window found in frmKeyKonfig (TargetHwnd), or, with global
    ''' emulation, into the window that has the focus. Prefix and suffix may hold SendKeys codes
    ''' such as {ENTER} or {TAB}. Stelle carries the channel and comes back unchanged.
    ''' </summary>
    Public Sub SendText2Target(ByRef Stelle As Short)
        Dim Kanal As Short = Stelle
        Dim ProzessId As Integer
        KeyboardOutputBusy = True
        Try
            If Not blnGlobalEmulation(Kanal) Then
                If TargetHwnd(Kanal) = 0 Then
                    MsgBox(strfrmKeyKonfig(6) & strfrmKeyKonfig(5), MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground)
                    Exit Sub
                End If
                ' A window that is gone has no process. Without user32 (not Windows) no other
                ' program's window can be reached either.
                Try
                    API.GetWindowThreadProcessId(TargetHwnd(Kanal), ProzessId)
                Catch
                End Try
                If ProzessId = 0 Then
                    MsgBox(strfrmKeyKonfig(4) & strfrmKeyKonfig(5), MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground)
                    Exit Sub
                End If
                API.SetForegroundWindow(TargetHwnd(Kanal))
            End If
            KeyMessungsIndex(Kanal) += 1
            SendKeys.SendWait(Ausgabetext(blnKeyPrefixEnable(Kanal), strKeyPrefix(Kanal), strKeyData(Kanal), blnKeySuffixEnable(Kanal), strKeySuffix(Kanal), KeyMessungsIndex(Kanal)))
        Finally
            KeyboardOutputBusy = False
        End Try
    End Sub

    ''' <summary>
    ''' File output of one capture: appends prefix, the reading (NPGlobalKanal, kept in strFileData)
    ''' and suffix of the channel in Stelle as one line to strFileOutputPath. The file stays open in
    ''' IntoFileWriter until the path changes or the program ends. A missing path or a file that cannot
    ''' be written is reported once until a line is written again (ST2FMeldungAngezeigt).
    ''' </summary>
    Public Sub SendText2File(ByRef Stelle As Short)
        Dim Kanal As Short = Stelle
        Dim Meldung As String = strfrmFileKonfig(9) & strfrmFileKonfig(8)
        FileOutputBusy = True
        Try
            If strFileOutputPath(Kanal) <> "" Then
                Meldung = strfrmFileKonfig(7) & strfrmFileKonfig(8)
                ' A writer still open on an earlier path is closed, so a new path takes effect.
                If IntoFileWriter(Kanal) IsNot Nothing AndAlso CType(IntoFileWriter(Kanal).BaseStream, IO.FileStream).Name <> IO.Path.GetFullPath(strFileOutputPath(Kanal)) Then
                    IntoFileWriter(Kanal).Close()
                    IntoFileWriter(Kanal) = Nothing
                End If
                If IntoFileWriter(Kanal) Is Nothing Then IntoFileWriter(Kanal) = New IO.StreamWriter(strFileOutputPath(Kanal), True)
                FileMessungsIndex(Kanal) += 1
                strFileData(Kanal) = NPGlobalKanal(Kanal)
                IntoFileWriter(Kanal).WriteLine(Ausgabetext(blnFilePrefixEnable(Kanal), strFilePrefix(Kanal), strFileData(Kanal), blnFileSuffixEnable(Kanal), strFileSuffix(Kanal), FileMessungsIndex(Kanal)))
                IntoFileWriter(Kanal).Flush()
                ST2FMeldungAngezeigt = False
                Exit Sub
            End If
        Catch
            IntoFileWriter(Kanal) = Nothing
        Finally
            FileOutputBusy = False
        End Try
        If Not ST2FMeldungAngezeigt Then
            ST2FMeldungAngezeigt = True
            MsgBox(Meldung, MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground)
        End If
    End Sub

    ''' <summary>
    ''' Prefix and suffix (when enabled) around the reading; the commands {TIME}, {DATE} and {INDEX}
    ''' in them (frmFileKonfig, frmKeyKonfig) become the time, date and index of the capture.
    ''' </summary>
    Private Function Ausgabetext(ByVal MitPrefix As Boolean, ByVal Prefix As String, ByVal Daten As String, ByVal MitSuffix As Boolean, ByVal Suffix As String, ByVal Index As Integer) As String
        Return (If(MitPrefix, Prefix, "") & Daten & If(MitSuffix, Suffix, "")).Replace("{TIME}", Now.ToLongTimeString).Replace("{DATE}", Now.ToShortDateString).Replace("{INDEX}", CStr(Index))
    End Function

End Module
