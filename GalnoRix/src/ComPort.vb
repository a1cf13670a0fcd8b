' Drives one shared serial port for a terminal-style window: it opens and closes the port, runs a
' background loop that sends the configured text, and handles incoming bytes. Received bytes
' become a hex string and pass through a rolling byte queue. That queue can be scanned for a start
' marker, with an optional plus or minus marker after it, to decode a signed, scaled number. The
' bytes are then laid out four per row in the window's list view, where sent bytes also appear in
' another colour. Module fields carry all the state shared by the UI, the receive handler and the
' sender thread.
Imports System.Threading
Imports System.IO.Ports
Imports System.Math
Imports System.Array
Imports System.Console

Module ComPort

	''' <summary>
	''' The one live port; OpenCOMPort reconfigures this same instance and CloseCOMPort disposes it.
	''' </summary>
	Public WithEvents MyComPort As New SerialPort
	Public SlaveID As String = String.Empty
	Public RunIndicatorStatus As Byte = 0
	Public AdditionalData As String = String.Empty
	Public strPortname As String = String.Empty
	Public SlaveAddress As Byte
	Public Coils(2000), DiscreteInputs(2000) As Boolean 'As bit/Bool
	Public HoldingReg(125), InputReg(125) As UShort 'As integer
	Public readThread As Thread
	Public rcvBuf(4096) As Byte
	''' <summary>
	''' Loop condition for Communicate: set before the sender thread starts and cleared by
	''' CloseCOMPort to end it.
	''' </summary>
	Public Communicating As Boolean
	''' <summary>
	''' One-shot send request; lets ComPortSendData send without loop mode and is cleared after a
	''' successful send.
	''' </summary>
	Public SendOnce As Boolean
	''' <summary>
	''' Set after each non-empty read; in wait-for-data mode Communicate sends only when this or
	''' SendOnce is set, then clears it.
	''' </summary>
	Public DataReceived As Boolean
	Public strRead As String
	Public strWrote As String
	Public IsBusy As Boolean
	''' <summary>
	''' Rolling window of the latest received bytes; each new byte dequeues one and enqueues one, so
	''' its length never changes here.
	''' </summary>
	Public rcvQ As New Queue(Of Byte)
	Delegate Sub dlgComPortReceiveList()

	''' <summary>
	''' Returns 1 on success and -1 if the name or opening is rejected, whose message then stands in
	''' strComPortCommunication. An open port is closed and reconfigured, then the sender thread is
	''' started.
	''' </summary>
	Public Function OpenCOMPort( _
	 ByVal PortName As String, _
	Optional ByVal BaudRate As Integer = 115200, _
	Optional ByVal Parity As Parity = IO.Ports.Parity.None, _
	Optional ByVal DataBit As Integer = 8, _
	Optional ByVal StopBit As StopBits = IO.Ports.StopBits.One, _
	Optional ByVal RTS As Boolean = False, _
	Optional ByVal Handshake As Handshake = IO.Ports.Handshake.None, _
	Optional ByVal TimeOut As Integer = 10000) As Integer

		' Preset to success so the normal path only has to fall through.
		OpenCOMPort = 1
		Try
			' Setting PortName on a throwaway port throws for a name SerialPort rejects, so a bad
			' name is reported before the live port is touched.
			Using NameCheck As New SerialPort
				NameCheck.PortName = PortName
			End Using
		Catch ex As Exception
			OpenCOMPort = -1
			strComPortCommunication = ex.Message
			Exit Function
		End Try

		' SerialPort does not allow PortName to change while open, so the port is closed before
		' reconfiguring.
		If MyComPort.IsOpen Then
			MyComPort.Close()
		End If

		Try
			With MyComPort
				.PortName = PortName
				.BaudRate = BaudRate
				.Parity = Parity
				.DataBits = DataBit
				.StopBits = StopBit
				.RtsEnable = RTS
				.Handshake = Handshake
				.ReadTimeout = TimeOut
				.WriteTimeout = TimeOut
				' Removing first keeps exactly one subscription across repeated opens; removing an
				' unattached handler does nothing.
				RemoveHandler .DataReceived, AddressOf MDIMain.ReceiveHandlerCaller
				AddHandler .DataReceived, AddressOf MDIMain.ReceiveHandlerCaller
				.Open()
			End With
			' Must be set before the thread starts, or Communicate's While would exit at once.
			Communicating = True
			strComPortCommunication = strfrmComPort(3)
			' Cleared so ComPortSendData, which returns early while this is set, can send on the
			' new connection.
			ConnectionTimedOut = False
			readThread = New Thread(New ThreadStart(AddressOf Communicate))
			readThread.Start()
		Catch ex As Exception
			OpenCOMPort = -1
			strComPortCommunication = ex.Message
		End Try
	End Function

	''' <summary>
	''' Converts text to bytes: type 1 maps each character through Asc, type 2 reads hex digit pairs
	''' after removing spaces. Nothing gives Nothing; otherwise the preset two-byte zero array is
	''' returned when no case fills the result.
	''' </summary>
	Public Function GetComPortByteArray(ByVal Inputstring As String, ByVal StringType As Integer) As Byte()
		If Inputstring Is Nothing Then Return Nothing
		GetComPortByteArray = New Byte(1) {}
		Select Case StringType
			Case 1 'ASCII => A
				Dim intLength As Integer = Inputstring.Length
				Dim ResultBytes(intLength - 1) As Byte
				For i As Integer = 1 To intLength
					ResultBytes(i - 1) = CByte(Asc(Mid(Inputstring, i, 1)))
				Next
				GetComPortByteArray = ResultBytes
			Case 2 'Hex => 0A B1
				If Inputstring <> String.Empty Then
					Dim MySendString As String = Inputstring.Replace(" ", "") 'Remove blanks
					' CInt rounds half to even, so 5 characters give 2 bytes and 7 give 4, the
					' last pair then being a single digit.
					Dim ByteCount As Integer = CInt(MySendString.Length / 2)
					Dim StringAsHexArray(ByteCount) As String

					Dim ResultBytes(ByteCount - 1) As Byte
					For i As Integer = 1 To ByteCount
						StringAsHexArray(i) = HextoDez(Mid(MySendString, 2 * i - 1, 2))
						ResultBytes(i - 1) = Byte.Parse(StringAsHexArray(i))
					Next
					GetComPortByteArray = ResultBytes
				End If
			Case 3 'Bin => 00001010 10110001
			Case 4 'DEC => 010 177
		End Select
	End Function

	' Searches a colllection of Byte objects and returns the index of the IndexOf one or subcollection or -1 if not found
	Public Function IndexOf( _
		ByVal aByteArray As Byte(), _
		ByVal searchByteArray As Byte()) As Integer

		Dim aByteArrayLength, searchArrayLength As Integer

		IndexOf = -1

		' A null array on either side yields -1.
		If aByteArray Is Nothing Or searchByteArray Is Nothing Then
			Exit Function
		End If

		aByteArrayLength = aByteArray.Length

		searchArrayLength = searchByteArray.Length

		Dim i, j As Integer

		' Tries each start position where the pattern still fits and leaves the inner loop at the
		' first mismatch; {1,2,3,2,3} searched for {2,3} returns 1. An empty pattern or one longer
		' than the array returns -1.
		For i = 0 To aByteArrayLength - searchArrayLength
			For j = 0 To searchArrayLength - 1

				If aByteArray(i + j) = searchByteArray(j) Then
					If j + 1 = searchArrayLength Then
						' Match found, return the zero-based index of the first subarray.
						IndexOf = i
						Exit Function
					End If
				Else
					' No match, continue with next element
					Exit For
				End If

			Next j
		Next i

	End Function

	'Searches a colllection of Byte objects and returns the Last index of the subcollection or -1 if not found
	Public Function LastIndexOf( _
		ByVal aByteArray As Byte(), _
		ByVal searchByteArray As Byte()) As Integer

		Dim aByteArrayLength, searchArrayLength As Integer

		LastIndexOf = -1

		If aByteArray Is Nothing Or searchByteArray Is Nothing Then
			Exit Function
		End If

		aByteArrayLength = aByteArray.Length

		searchArrayLength = searchByteArray.Length

		Dim i, j As Integer

		' Same scan as IndexOf, but a match only leaves the inner loop, so later matches overwrite
		' earlier ones; {1,2,3,2,3} with {2,3} gives 3.
		For i = 0 To aByteArrayLength - searchArrayLength
			For j = 0 To searchArrayLength - 1

				If aByteArray(i + j) = searchByteArray(j) Then
					If j + 1 = searchArrayLength Then
						' Match found, return the zero-based index.
						LastIndexOf = i
						Exit For
					End If
				Else
					' No match, continue with next element
					Exit For
				End If

			Next j
		Next i

	End Function

	'Searches a colllection of Byte objects and returns the Last index of the subcollection or -1 if not found
	Public Function BeforeLastIndexOf( _
		ByVal aByteArray As Byte(), _
		ByVal searchByteArray As Byte()) As Integer

		Dim aByteArrayLength, searchArrayLength As Integer

		BeforeLastIndexOf = -1

		If aByteArray Is Nothing Or searchByteArray Is Nothing Then
			Exit Function
		End If

		aByteArrayLength = aByteArray.Length

		searchArrayLength = searchByteArray.Length

		' The outer bound stops two positions before LastIndexOf's, so matches starting there are
		' ignored; {1,2,3,2,3} with {2,3} lets i run 0 to 1 and returns 1.
		Dim i, j As Integer

		' 1 less as the original subarray should be omitted
		For i = 0 To aByteArrayLength - searchArrayLength - 2
			For j = 0 To searchArrayLength - 1

				If aByteArray(i + j) = searchByteArray(j) Then
					If j + 1 = searchArrayLength Then
						' Match found, return the zero-based index of the first subarray.
						BeforeLastIndexOf = i
						Exit For
					End If
				Else
					' No match, continue with next element
					Exit For
				End If

			Next j
		Next i

	End Function

	''' <summary>
	''' Returns 1 unless a step throws, then -1; an empty PortName skips all steps.
	''' </summary>
	Public Function CloseCOMPort() As Integer
		CloseCOMPort = 1
		If MyComPort.PortName <> String.Empty Then
			Try
				' Cleared before the thread is stopped so Communicate's loop condition is already
				' false; Join waits for the thread to finish before the port is disposed.
				Communicating = False
				strComPortCommunication = strfrmComPort(27)
				With MyComPort
					.Close()
				End With
				readThread.Abort()
				readThread.Join()
				MyComPort.Dispose()
			Catch ex As Exception
				CloseCOMPort = -1
			End Try
		End If
	End Function

	''' <summary>
	''' Body of readThread. Every 10 ms, if there is text to send, it sends either on the loop timer
	''' or, in wait-for-data mode, only after a reply or a one-shot request.
	''' </summary>
	Public Sub Communicate()
		While Communicating
			Threading.Thread.Sleep(10)
			If frmComPortSendString <> String.Empty Then
				Select Case frmComPortWait4Data
					Case False
						' In loop mode ComPortSendData sleeps this long before writing, which sets
						' the pacing between sends.
						ComPortSendData(frmComPortLoopTime)
					Case True
						If DataReceived Or SendOnce Then
							' Nothing converts to 0 for an Integer, so there is no extra loop
							' delay here; clearing DataReceived makes the next send wait for the
							' next reply.
							ComPortSendData(Nothing)
							DataReceived = False
						End If
				End Select
			End If
		End While
	End Sub

	''' <summary>
	''' Reads every byte available when called, formats it as hex, optionally decodes a value from
	''' the rolling queue, then shows the bytes in the list.
	''' </summary>
	Public Sub ComPortDataReceivedHandler()
		Dim intLength As Integer = MyComPort.BytesToRead
		Dim rcvBuf(intLength - 1) As Byte
		Dim strReceived As String = String.Empty
		Dim PlusMinus As String = String.Empty

		MyComPort.Read(rcvBuf, 0, intLength)
		' With zero bytes the buffer is empty and the read does nothing; the handler leaves
		' without touching the list or the queue.
		If intLength = 0 Then
			DataReceived = False
			Exit Sub
		End If

		Dim MaxArrayLenght As Integer = frmComPortMinusByteArray.Length
		If frmComPortPlusByteArray.Length > frmComPortMinusByteArray.Length Then MaxArrayLenght = frmComPortPlusByteArray.Length

		' Each byte becomes two upper-case hex digits, e.g. {1, &HAB, &H10} gives "01AB10".
		' Dequeue throws on an empty Queue, so this relies on rcvQ already holding bytes.
		For Each b As Byte In rcvBuf
			Select Case b
				Case Is < &H10
					strReceived &= "0" & Hex(b)
				Case Else
					strReceived &= Hex(b)
			End Select
			rcvQ.Dequeue()
			rcvQ.Enqueue(b)
		Next
		If ComPortProcessData Then
			' The start marker's bytes are converted once and cached in the field.
			If frmComPortStartByteArray Is Nothing Then frmComPortStartByteArray = GetComPortByteArray(frmComPortStartByteString, frmComPortStartByteType)

			' The value bytes start right after the last start marker in the window; iMinIndex
			' moves past a plus or minus marker below.
			Dim iLastIndexStartBytes As Integer = LastIndexOf(rcvQ.ToArray, frmComPortStartByteArray)
			Dim iMinIndex As Integer = iLastIndexStartBytes + frmComPortStartByteArray.Length
			Dim rcvQArray As Byte() = rcvQ.ToArray
			Dim strPlusString As String = frmComPortStartByteString & frmComPortPlusByteString
			Dim strMinusString As String = frmComPortStartByteString & frmComPortMinusByteString

			' Plus and minus patterns are the start string joined with the marker string,
			' converted with the start marker's type.
			Dim iLastIndexPlusString As Integer = LastIndexOf(rcvQArray, GetComPortByteArray(strPlusString, frmComPortStartByteType))
			Dim iLastIndexMinusString As Integer = LastIndexOf(rcvQArray, GetComPortByteArray(strMinusString, frmComPortStartByteType))
			Dim LastStartStringLenght As Integer = frmComPortStartByteString.Length
			' A plus or minus pattern counts only if it begins at the last start marker, i.e. the
			' marker directly follows that start.
			If iLastIndexPlusString <> iLastIndexStartBytes Then iLastIndexPlusString = -1
			If iLastIndexMinusString <> iLastIndexStartBytes Then iLastIndexMinusString = -1
			If iLastIndexPlusString > -1 Then LastStartStringLenght = strPlusString.Length
			If iLastIndexMinusString > -1 Then LastStartStringLenght = strMinusString.Length
			' "None" or an empty string disables a marker. If both match, "-" wins and iMinIndex
			' skips both marker lengths.
			If frmComPortPlusByteString <> "None" And frmComPortPlusByteString <> String.Empty Then
				If iLastIndexPlusString > -1 Then
					PlusMinus = "+"
					iMinIndex += frmComPortPlusByteArray.Length
				End If
			End If
			If frmComPortMinusByteString <> "None" And frmComPortMinusByteString <> String.Empty Then
				If iLastIndexMinusString > -1 Then
					PlusMinus = "-"
					iMinIndex += frmComPortMinusByteArray.Length
				End If
			End If

			' This branch is skipped when no start marker was found.
			If iLastIndexStartBytes > -1 Then
				' Decodes only once the whole package fits in the window; with start index 10,
				' marker length 2 and package size 8 it needs 10+2+8-1 = 19 <= window length.
				' Otherwise nothing is decoded until a later call.
				If (iLastIndexStartBytes + LastStartStringLenght + frmComPortPackageSize - 1) <= rcvQArray.Length Then
					' Stays a single zero byte when the package size is 0.
					Dim ThisPackage As Byte() = New Byte(0) {}
					If frmComPortPackageSize > 0 Then
						If iMinIndex > 0 Then
							ReDim ThisPackage(frmComPortPackageSize - 1)
							For i As Integer = iMinIndex To iMinIndex + frmComPortPackageSize - 1
								' Stops at the window's end; the rest of the package stays zero.
								If i > rcvQArray.Length - 1 Then Exit For
								ThisPackage(i - iMinIndex) = rcvQArray(i)
							Next
						End If
					End If
					' Text form for encoding 1: the sign followed by each package byte as a
					' character.
					Dim strCalcData As String = PlusMinus
					'START Berechung
					For i As Integer = 0 To ThisPackage.Length - 1
						strCalcData &= Chr(ThisPackage(i))
					Next
					Dim intCalcData As Double
					' Big-endian value: {&H01, &H02} gives 1*256 + 2 = 258.
					For i As Integer = 0 To ThisPackage.Length - 1
						Try
							intCalcData += ((256 ^ (ThisPackage.Length - 1 - i)) * ThisPackage(i))
						Catch
							intCalcData = Double.MaxValue
						End Try
					Next
					Dim ComPortResult As Decimal = 0
					' Encoding 1 parses the text form through ValIP; encoding 2 uses the binary
					' value, negated after a minus marker. E.g. 258 with a minus and a multiplier
					' of 0.1 gives -25.8.
					Select Case frmComPortEncoding
						Case 1
							ComPortResult = CDec(ValIP(strCalcData) * frmComPortMultiplikator)
							frmComPortResult = ComPortResult
							frmComPort.lblOutputValue.Text = frmComPortResult.ToString
						Case 2
							Dim intSign As Integer = 1
							If PlusMinus = "-" Then intSign = -1
							frmComPortResult = CDec(intSign * intCalcData * frmComPortMultiplikator)
							frmComPort.lblOutputValue.Text = frmComPortResult.ToString
					End Select
					'END Berechung

					WriteLine("Result: " & frmComPortResult.ToString)
				End If
			Else
				' No start marker in the window: decoding is paused while the message is shown and
				' resumes when it is dismissed, unless the start string is "None".
				If frmComPortStartByteString <> "None" Then
					ComPortProcessData = False
					Select Case MsgBox(strfrmComPort(50), MsgBoxStyle.Information)
						Case MsgBoxResult.Ok
							ComPortProcessData = True
					End Select
				End If
			End If

		End If
		' DataReceived is set last, so in wait-for-data mode the sender replies only after the
		' bytes have been listed.
		ComPortReceivedData2List(strReceived)
		DataReceived = True
	End Sub

	''' <summary>
	''' Sends only if the connection isn't marked failed, a one-shot or loop send is requested, and
	''' the port is open. Each notation becomes bytes that are recorded in SendDataBytes and
	''' SentBytes, and UpdateListView is flagged.
	''' </summary>
	Public Sub ComPortSendData(ByVal LoopTime As Integer)
		If ConnectionTimedOut Then Exit Sub
		If SendOnce Or frmComPortSendLoop Then
			If frmComPortSendLoop Then Threading.Thread.Sleep(LoopTime)
			If MyComPort.IsOpen Then
				Try
					Select Case frmComPortSendDataType
						Case 1 'ASCII => A
							Dim intLength As Integer = frmComPortSendString.Length
							Dim SendByteArray(intLength - 1) As Byte
							For i As Integer = 1 To intLength
								SendByteArray(i - 1) = CByte(Asc(Mid(frmComPortSendString, i, 1)))
							Next
							SendDataBytes = SendByteArray
							' WriteLine appends the port's NewLine, one character by default, so
							' "AB" counts as 3 bytes.
							SentBytes += SendDataBytes.Length + 1
							MyComPort.WriteLine(frmComPortSendString)
							UpdateListView = True
						Case 2 'Hex => 0A B1
							If frmComPortSendString <> String.Empty Then
								Dim MySendString As String = frmComPortSendString.Replace(" ", "") 'Remove blanks
								' Same pair parsing as GetComPortByteArray type 2.
								Dim ByteCount As Integer = CInt(MySendString.Length / 2)
								Dim StringAsHexArray(ByteCount) As String
								Dim SendByteArray(ByteCount - 1) As Byte
								For i As Integer = 1 To ByteCount
									StringAsHexArray(i) = HextoDez(Mid(MySendString, 2 * i - 1, 2))
									SendByteArray(i - 1) = Byte.Parse(StringAsHexArray(i))
								Next
								SendDataBytes = SendByteArray
								SentBytes += SendDataBytes.Length
								MyComPort.Write(SendByteArray, 0, SendByteArray.Length)
								UpdateListView = True
							End If
						Case 3 'Bin => 00001010 10110001
							If frmComPortSendString <> String.Empty Then
								Dim MySendString As String = frmComPortSendString.Replace(" ", "") 'Remove blanks
								' Groups of 8 binary digits: "00001010 10110001" gives 16 digits
								' and 2 bytes. 12 digits round to 2 groups, the second only 4
								' digits long.
								Dim ByteCount As Integer = CInt(MySendString.Length / 8)
								Dim StringAsBinArray(ByteCount) As String
								Dim SendByteArray(ByteCount - 1) As Byte
								For i As Integer = 1 To ByteCount
									StringAsBinArray(i) = BintoDez(Mid(MySendString, 8 * i - 7, 8))
									SendByteArray(i - 1) = Byte.Parse(StringAsBinArray(i))
								Next
								SendDataBytes = SendByteArray
								SentBytes += SendDataBytes.Length
								MyComPort.Write(SendByteArray, 0, SendByteArray.Length)
								UpdateListView = True
							End If
						Case 4 'DEC => 010 177
							If frmComPortSendString <> String.Empty Then
								Dim MySendString As String = frmComPortSendString.Replace(" ", "") 'Remove blanks
								' Fixed 3-digit groups: "010 177" gives the bytes 10 and 177; a
								' group above 255 makes Byte.Parse throw and lands in the failure
								' path.
								Dim ByteCount As Integer = CInt(MySendString.Length / 3)
								Dim StringAsDecArray(ByteCount) As String
								Dim SendByteArray(ByteCount - 1) As Byte
								For i As Integer = 1 To ByteCount
									StringAsDecArray(i) = Mid(MySendString, 3 * i - 2, 3)
									SendByteArray(i - 1) = Byte.Parse(StringAsDecArray(i))
								Next
								SendDataBytes = SendByteArray
								SentBytes += SendDataBytes.Length
								MyComPort.Write(SendByteArray, 0, SendByteArray.Length)
								UpdateListView = True
							End If
					End Select
					' On success the status returns to ready and SendOnce is cleared, so a
					' one-shot request sends once.
					strComPortCommunication = strfrmComPort(3) 'Ready
					ConnectionTimedOut = False
					SendOnce = False
				Catch
					' Any exception, from a write timeout to a parse error, sets
					' ConnectionTimedOut, which blocks every later send until OpenCOMPort clears
					' it.
					strComPortCommunication = strfrmComPort(51) '"Failed to send data."
					ConnectionTimedOut = True
					Beep()
				End Try

			End If
		End If
	End Sub

	Public strComPortReceived As String
	Public ReceivedBytes, SentBytes As Long
	Public UpdateListView As Boolean
	Public SendDataBytes As Byte()

	''' <summary>
	''' Row colours let the receive layout tell received rows from sent rows.
	''' </summary>
	Private ReceiveColor As Color = Color.Red
	Private SentColor As Color = Color.Blue

	Public strComPortCommunication As String = strfrmComPort(27)
	Public ConnectionTimedOut As Boolean
	''' <summary>
	''' Gates decoding in the receive handler; it is turned off while the missing-marker message is
	''' open.
	''' </summary>
	Public ComPortProcessData As Boolean
	Public frmComPortStartByteArray As Byte()
	Public frmComPortMinusByteArray As Byte()
	Public frmComPortPlusByteArray As Byte()
	Public frmComPortResult As Decimal

	''' <summary>
	''' Takes the hex string 8 characters (4 bytes) at a time. Each row holds up to four byte cells
	''' (sub-items 1 to 4) and their character text in sub-item 5.
	''' </summary>
	Public Sub ComPortReceivedData2List(ByVal Inputstring As String)
		If Inputstring = String.Empty Then Exit Sub

		Dim Lines As Integer
		Dim RowCount As Integer = 0
		Dim Oldtext As String
		Dim ReceivedLength As Integer = Inputstring.Length

		' Any exception stops the layout quietly; the byte counter below is still updated.
		Try
			With frmComPort.lsvReceived
				Dim lvi As ListViewItem = Nothing
				For i As Integer = 1 To ReceivedLength Step 8
					lvi = Nothing
					Dim strRead As String = ""
					Lines = frmComPort.lsvReceived.Items.Count
					If Lines > 0 Then
						' A sent row is never continued: RowCount 4 forces a new row. Otherwise
						' RowCount counts the filled byte cells of the last row.
						If .Items(Lines - 1).ForeColor = SentColor Then
							RowCount = 4
						Else
							RowCount = 0
							Dim CellsPerLine As Integer = frmComPort.lsvReceived.Items(Lines - 1).SubItems.Count
							For c As Integer = 1 To 4
								Oldtext = frmComPort.lsvReceived.Items(Lines - 1).SubItems(c).Text
								If Oldtext <> "" And Oldtext <> Nothing Then
									RowCount += 1
								End If
							Next
						End If
					End If
					' 0 or 4 starts a new row. 1 to 3 fills the last row's free cells and moves
					' the chunk's leftover bytes to a new row; with one cell filled, "11223344"
					' puts 11, 22, 33 in cells 2 to 4 and 44 in a new row.
					Select Case RowCount
						Case 0
							lvi = .Items.Add("")
							lvi.ForeColor = ReceiveColor
							lvi.SubItems.Add(Mid(Inputstring, i, 2))
							lvi.SubItems.Add(Mid(Inputstring, i + 2, 2))
							lvi.SubItems.Add(Mid(Inputstring, i + 4, 2))
							lvi.SubItems.Add(Mid(Inputstring, i + 6, 2))
							lvi.SubItems.Add(Data2String(lvi))
						Case 1
							lvi = .Items(Lines - 1)
							lvi.ForeColor = ReceiveColor
							lvi.SubItems(2).Text = Mid(Inputstring, i, 2)
							lvi.SubItems(3).Text = Mid(Inputstring, i + 2, 2)
							lvi.SubItems(4).Text = Mid(Inputstring, i + 4, 2)
							lvi.SubItems(5).Text = Data2String(lvi)
							If Mid(Inputstring, i + 6, 2) <> "" Then
								lvi = .Items.Add("")
								lvi.ForeColor = ReceiveColor
								lvi.SubItems.Add(Mid(Inputstring, i + 6, 2))
								lvi.SubItems.Add("")
								lvi.SubItems.Add("")
								lvi.SubItems.Add("")
								lvi.SubItems.Add(Data2String(lvi))
							End If
						Case 2
							lvi = .Items(Lines - 1)
							lvi.ForeColor = ReceiveColor
							lvi.SubItems(3).Text = Mid(Inputstring, i, 2)
							lvi.SubItems(4).Text = Mid(Inputstring, i + 2, 2)
							lvi.SubItems(5).Text = Data2String(lvi)
							If Mid(Inputstring, i + 4, 2) <> "" Then
								lvi = .Items.Add("")
								lvi.ForeColor = ReceiveColor
								lvi.SubItems.Add(Mid(Inputstring, i + 4, 2))
								lvi.SubItems.Add(Mid(Inputstring, i + 6, 2))
								lvi.SubItems.Add("")
								lvi.SubItems.Add("")
								lvi.SubItems.Add(Data2String(lvi))
							End If
						Case 3
							lvi = .Items(Lines - 1)
							lvi.ForeColor = ReceiveColor
							lvi.SubItems(4).Text = Mid(Inputstring, i, 2)
							lvi.SubItems(5).Text = Data2String(lvi)
							If Mid(Inputstring, i + 2, 2) <> "" Then
								lvi = .Items.Add("")
								lvi.ForeColor = ReceiveColor
								lvi.SubItems.Add(Mid(Inputstring, i + 2, 2))
								lvi.SubItems.Add(Mid(Inputstring, i + 4, 2))
								lvi.SubItems.Add(Mid(Inputstring, i + 6, 2))
								lvi.SubItems.Add("")
								lvi.SubItems.Add(Data2String(lvi))
							End If
						Case 4
							lvi = .Items.Add("")
							lvi.ForeColor = ReceiveColor
							lvi.SubItems.Add(Mid(Inputstring, i, 2))
							lvi.SubItems.Add(Mid(Inputstring, i + 2, 2))
							lvi.SubItems.Add(Mid(Inputstring, i + 4, 2))
							lvi.SubItems.Add(Mid(Inputstring, i + 6, 2))
							lvi.SubItems.Add(Data2String(lvi))
					End Select
					lvi.EnsureVisible()
				Next
			End With
		Catch
		End Try
		' Two hex characters per byte, so "01AB10" adds 3.
		ReceivedBytes = CLng(ReceivedBytes + ReceivedLength / 2)
		frmComPort.lblReceivedByteCount.Text = ReceivedBytes.ToString
	End Sub

	''' <summary>
	''' Clears the list once it exceeds 1000 items, then writes the bytes four per row. A new row is
	''' opened only when more bytes follow, so 5 bytes give a full row and a row with one byte.
	''' </summary>
	Public Sub ComPortSentData2List(ByVal SentData As Byte())
		Dim LastIndex As Integer = SentData.Length
		If frmComPort.lsvReceived.Items.Count > 1000 Then frmComPort.lsvReceived.Items.Clear()
		Try
			With frmComPort.lsvReceived
				Dim lvi As ListViewItem = Nothing
				lvi = .Items.Add("")
				lvi.ForeColor = SentColor
				lvi.SubItems.Add("")
				lvi.SubItems.Add("")
				lvi.SubItems.Add("")
				lvi.SubItems.Add("")
				lvi.SubItems.Add("")

				For i As Integer = 0 To LastIndex - 1
					lvi.SubItems(i Mod 4 + 1).Text = Byte2Hex(SentData(i))
					' The text column is rebuilt after every byte, so a partly filled row is kept
					' current.
					lvi.SubItems(5).Text = Data2String(lvi)

					If (i + 1) Mod 4 = 0 Then
						If i < LastIndex - 1 Then
							lvi = .Items.Add("")
							lvi.ForeColor = SentColor
							lvi.SubItems.Add("")
							lvi.SubItems.Add("")
							lvi.SubItems.Add("")
							lvi.SubItems.Add("")
							lvi.SubItems.Add("")
						End If
					End If
					lvi.EnsureVisible()
				Next
			End With
		Catch
		End Try
	End Sub

	''' <summary>
	''' Turns the four hex cells back into characters through HextoDez and Byte.Parse; a thrown
	''' exception ends the caller's Try block.
	''' </summary>
	Private Function Data2String(ByVal MyListViewItem As ListViewItem) As String
		Data2String = ""
		With MyListViewItem
			Data2String = Chr(Byte.Parse(HextoDez(.SubItems(1).Text))) & Chr(Byte.Parse(HextoDez(.SubItems(2).Text))) & Chr(Byte.Parse(HextoDez(.SubItems(3).Text))) & Chr(Byte.Parse(HextoDez(.SubItems(4).Text)))
		End With
	End Function

	''' <summary>
	''' Fills strAvailableComPorts from the system's port names, then probes each one by opening and
	''' closing it.
	''' </summary>
	Public Sub GetComPorts()
		strAvailableComPorts = SerialPort.GetPortNames
		If strAvailableComPorts.Length > 0 Then
			For i As Integer = 0 To strAvailableComPorts.Length - 1 'Loop through all available ComPorts
				' A trailing "i" is dropped from a port name before probing.
				If Mid(strAvailableComPorts(i), strAvailableComPorts(i).Length, 1) = "i" Then
					strAvailableComPorts(i) = Left(strAvailableComPorts(i), strAvailableComPorts(i).Length - 1)
				End If
			Next i
		End If
		strMarkedOpenComPorts = strAvailableComPorts
		' This local port shadows the module's MyComPort, so probing never touches the live
		' connection.
		Dim MyComPort As New SerialPort

		If strAvailableComPorts.Length > 0 Then
			For i As Integer = 1 To strAvailableComPorts.Length
				MyComPort.PortName = strAvailableComPorts(i - 1)
				Try
					MyComPort.Open()
					Thread.Sleep(5)
					MyComPort.Close()
					Thread.Sleep(5)
				Catch ex As Exception
					WriteLine(ex.ToString)
					WriteLine(Err.Number.ToString)
					' When Err.Number is 5, the name is marked with " *".
					If Err.Number = 5 Then
						strMarkedOpenComPorts(i - 1) &= " *"
					End If
					If ex.Message.Contains("The port") Then
						If ex.Message.Contains("does not exist.") Then
							' When the port does not exist and its name ends in "0", that digit is
							' dropped and the shorter name is probed once more, e.g. "COM30"
							' becomes "COM3".
							If Mid(strMarkedOpenComPorts(i - 1), strMarkedOpenComPorts(i - 1).Length, strMarkedOpenComPorts(i - 1).Length) = "0" Then
								strMarkedOpenComPorts(i - 1) = Mid(strMarkedOpenComPorts(i - 1), 1, strMarkedOpenComPorts(i - 1).Length - 1)
								Try
									MyComPort.PortName = strMarkedOpenComPorts(i - 1)
									MyComPort.Open()
									Thread.Sleep(5)
									MyComPort.Close()
									Thread.Sleep(5)
								Catch exex As Exception
									WriteLine(exex.Message)
									If Err.Number = 5 Then
										strMarkedOpenComPorts(i - 1) &= " *"
									End If
								End Try
							End If
						End If
					End If
				End Try
			Next
		End If
		MyComPort.Dispose()
	End Sub

End Module
