' Watches up to six measurement channels and raises events when a channel's value crosses into or
' out of a zero-tolerance band or a range band, and separately tracks a pantograph's Z height
' against a draw level and its X/Y movement. Both classes read module-level state (DisplayValue,
' IOOutputManual, IOOutputZTolerance, IOOutputRange, IOOutputValue, ChannelConnected and the
' pantograph settings) and keep their own "inside" flags, so each event fires only on a change of
' state, not on every call. The raiser methods are meant to be called repeatedly. Each call
' compares current values with what the previous call left behind.
Option Strict Off
Option Explicit On

Imports System.runtime.interopservices

Partial Module STEUERFUNKTION

    Public Delegate Sub dlgInvoke()

    ''' <summary>
    ''' The Inside flags record the band state from the last call. An Enter or Leave event is raised
    ''' only when a value's band state differs from that flag.
    ''' </summary>
    Public Class MyOutputEvents

        ''' <summary>
        ''' Arrays declared with (6) hold indices 0 to 6. Every loop here uses 1 to 6, so slot 0 is
        ''' never read or written.
        ''' </summary>
        Dim InsideIOOutputRange(6) As Boolean
        Dim InsideIOOutputZero(6) As Boolean
        Dim MyOldDisplayValue(6) As Boolean
        ''' <summary>
        ''' Holds each channel's IOOutputManual value from the end of the previous raiser call. A
        ''' difference from the current value marks a channel that was just switched between manual
        ''' and automatic.
        ''' </summary>
        Dim MyOldIOOutputManual(6) As Boolean

        Public Event EnterZeroEvent(ByVal Kanal As Byte)
        Public Event LeaveZeroEvent(ByVal Kanal As Byte)
        Public Event EnterRangeEvent(ByVal Kanal As Byte)
        Public Event LeaveRangeEvent(ByVal Kanal As Byte)

        ''' <summary>
        ''' Seeding the snapshot here keeps the first raiser call from treating every channel as
        ''' just switched.
        ''' </summary>
        Public Sub New()
            Dim i As Integer
            For i = 1 To 6
                MyOldIOOutputManual(i) = IOOutputManual(i)
            Next i
        End Sub

        ''' <summary>
        ''' Same flow as IOEventRaiser, except the bands are tested against DisplayValue itself,
        ''' centred on zero, rather than against its deviation from IOOutputValue.
        ''' </summary>
        Public Sub IOEventRaiserOld()
            Dim p As Integer

            For p = 1 To 6
                ' On a manual/automatic switch the Inside flags are brought up to date without
                ' raising anything. If the channel is now automatic, the event block below then
                ' finds the flags already matching and stays silent, so switching back does not
                ' report a crossing that happened while manual.
                If MyOldIOOutputManual(p) <> IOOutputManual(p) Then

                    If Math.Abs(IOOutputZTolerance(p)) > 0 Then
                        If DisplayValue(p) >= -IOOutputZTolerance(p) And DisplayValue(p) <= IOOutputZTolerance(p) Then
                            If InsideIOOutputZero(p) = False Then
                                InsideIOOutputZero(p) = True
                            End If
                        Else
                            If InsideIOOutputZero(p) = True Then
                                InsideIOOutputZero(p) = False
                            End If
                        End If
                    Else
                        MyOldDisplayValue(p) = (DisplayValue(p) <> 0)
                    End If

                    If Math.Abs(IOOutputRange(p)) > 0 Then
                        If DisplayValue(p) >= -IOOutputRange(p) And DisplayValue(p) <= IOOutputRange(p) Then
                            If InsideIOOutputRange(p) = False Then
                                InsideIOOutputRange(p) = True
                            End If
                        Else
                            If InsideIOOutputRange(p) = True Then
                                InsideIOOutputRange(p) = False
                            End If
                        End If
                    End If
                End If

                ' Only channels in automatic mode that are connected can raise events. Manual or
                ' disconnected channels keep their last Inside flags until a switch resyncs them.
                If IOOutputManual(p) = False Then
                    If ChannelConnected(p) = True Then
                        If Math.Abs(IOOutputZTolerance(p)) > 0 Then
                            If DisplayValue(p) >= -IOOutputZTolerance(p) And DisplayValue(p) <= IOOutputZTolerance(p) Then
                                If InsideIOOutputZero(p) = False Then
                                    InsideIOOutputZero(p) = True
                                    RaiseEvent EnterZeroEvent(p)
                                End If
                            Else
                                If InsideIOOutputZero(p) = True Then
                                    InsideIOOutputZero(p) = False
                                    RaiseEvent LeaveZeroEvent(p)
                                End If
                            End If
                        End If

                        If Math.Abs(IOOutputRange(p)) > 0 Then
                            If DisplayValue(p) >= -IOOutputRange(p) And DisplayValue(p) <= IOOutputRange(p) Then
                                If InsideIOOutputRange(p) = False Then
                                    InsideIOOutputRange(p) = True
                                    RaiseEvent EnterRangeEvent(p)
                                End If
                            Else
                                If InsideIOOutputRange(p) = True Then
                                    InsideIOOutputRange(p) = False
                                    RaiseEvent LeaveRangeEvent(p)
                                End If
                            End If
                        End If
                    End If
                End If

                ' Stored last, so the switch check on the next call sees this call's mode.
                MyOldIOOutputManual(p) = IOOutputManual(p)
            Next p
        End Sub

        Public Sub IOEventRaiser()
            Dim p As Integer

            ' The deviation from the set output value is what the bands test. For example,
            ' DisplayValue 10.3 and IOOutputValue 10.0 give a delta of 0.3.
            Dim OutputValueDelta(6) As Double
            For p = 1 To 6
                OutputValueDelta(p) = DisplayValue(p) - IOOutputValue(p)
                ' Silent resync of the band flags on a mode switch, as in IOEventRaiserOld, so
                ' returning to automatic raises no event for the current position.
                If MyOldIOOutputManual(p) <> IOOutputManual(p) Then

                    If Math.Abs(IOOutputZTolerance(p)) > 0 Then
                        If OutputValueDelta(p) >= -IOOutputZTolerance(p) And OutputValueDelta(p) <= IOOutputZTolerance(p) Then
                            If InsideIOOutputZero(p) = False Then
                                InsideIOOutputZero(p) = True
                            End If
                        Else
                            If InsideIOOutputZero(p) = True Then
                                InsideIOOutputZero(p) = False
                            End If
                        End If
                    Else
                        MyOldDisplayValue(p) = (OutputValueDelta(p) <> 0)
                    End If

                    If Math.Abs(IOOutputRange(p)) > 0 Then
                        If OutputValueDelta(p) >= -IOOutputRange(p) And OutputValueDelta(p) <= IOOutputRange(p) Then
                            If InsideIOOutputRange(p) = False Then
                                InsideIOOutputRange(p) = True
                            End If
                        Else
                            If InsideIOOutputRange(p) = True Then
                                InsideIOOutputRange(p) = False
                            End If
                        End If
                    End If
                End If

                If IOOutputManual(p) = False Then
                    If ChannelConnected(p) = True Then
                        ' A tolerance of 0 switches the zero band off. With a tolerance of 0.5, a
                        ' delta of 0.3 lies inside, and if the flag was False, EnterZeroEvent
                        ' fires once. Later calls with the delta still inside fire nothing.
                        If Math.Abs(IOOutputZTolerance(p)) > 0 Then
                            If OutputValueDelta(p) >= -IOOutputZTolerance(p) And OutputValueDelta(p) <= IOOutputZTolerance(p) Then
                                If InsideIOOutputZero(p) = False Then
                                    InsideIOOutputZero(p) = True
                                    ' The event carries the channel; its handler switches the
                                    ' output that IOOutputPort(p) names (0 to 5 for P1 to P6). A
                                    ' port of 6 or more (X) still updates the state but raises no
                                    ' event.
                                    If IOOutputPort(p) < 6 Then
                                        RaiseEvent EnterZeroEvent(p)
                                    End If
                                End If
                            Else
                                If InsideIOOutputZero(p) = True Then
                                    InsideIOOutputZero(p) = False
                                    If IOOutputPort(p) < 6 Then
                                        RaiseEvent LeaveZeroEvent(p)
                                    End If
                                End If
                            End If
                        End If

                        ' The range band is tracked independently of the zero band, so one value
                        ' can be inside both. With a range of 0.2, the delta of 0.3 is outside and
                        ' raises LeaveRangeEvent only if the flag was True.
                        If Math.Abs(IOOutputRange(p)) > 0 Then
                            If OutputValueDelta(p) >= -IOOutputRange(p) And OutputValueDelta(p) <= IOOutputRange(p) Then
                                If InsideIOOutputRange(p) = False Then
                                    InsideIOOutputRange(p) = True
                                    If IOOutputPort(p) < 6 Then
                                        RaiseEvent EnterRangeEvent(p)
                                    End If
                                End If
                            Else
                                If InsideIOOutputRange(p) = True Then
                                    InsideIOOutputRange(p) = False
                                    If IOOutputPort(p) < 6 Then
                                        RaiseEvent LeaveRangeEvent(p)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                ' The Integer p is passed to the Byte event parameters through the implicit
                ' conversion that Option Strict Off allows.
                MyOldIOOutputManual(p) = IOOutputManual(p)
            Next p
        End Sub

    End Class

    ''' <summary>
    ''' Turns the pantograph's assigned Z channel into pen-down and pen-up events and its X/Y
    ''' channels into move events. Intialize should run before the first PantographEventRaiser call,
    ''' so the stored state matches the current position.
    ''' </summary>
    Public Class PantographEvents

        Public Event EnterDrawLevelEvent()
        Public Event LeaveDrawLevelEvent()
        Public Event DrawMove(ByVal X As Double, ByVal Y As Double)

        ''' <summary>
        ''' Left at their defaults (False, 0, 0) without Intialize. The first raiser call could then
        ''' report a draw-level change or a move that did not really happen.
        ''' </summary>
        Private InsideDrawLevel As Boolean
        Private DisplayValueXOld As Double
        Private DisplayValueYOld As Double

        Public Sub New()
            USB.Initialize()
        End Sub

        Public Sub Intialize()
            ' The assignment is shifted by one to index DisplayValue, so an assignment of 0 reads
            ' channel 1. A Z at or below the level counts as inside: with a level of 2.0, a Z of
            ' 1.5 or 2.0 is inside.
            If DisplayValue(PantographChannelAssignmentZ + 1) <= PantographDrawZLevel Then
                InsideDrawLevel = True
            Else
                InsideDrawLevel = False
            End If

            DisplayValueXOld = DisplayValue(PantographChannelAssignmentX + 1)
            DisplayValueYOld = DisplayValue(PantographChannelAssignmentY + 1)
        End Sub

        Public Sub PantographEventRaiser()
            ' While the flag is False nothing is tracked, not even the stored X/Y. After a reload,
            ' the first call can report a move from stale coordinates unless Intialize runs again.
            If IsfrmPantographLoaded = True Then
                ' Draw-level events depend on PantographDrawOption being 1, but move events below
                ' are raised whatever the option.
                If PantographDrawOption = 1 Then
                    If DisplayValue(PantographChannelAssignmentZ + 1) <= PantographDrawZLevel Then
                        If InsideDrawLevel = False Then
                            InsideDrawLevel = True
                            RaiseEvent EnterDrawLevelEvent()
                        End If
                    Else
                        If InsideDrawLevel = True Then
                            InsideDrawLevel = False
                            RaiseEvent LeaveDrawLevelEvent()
                        End If
                    End If
                End If
                ' Uses exact equality with no tolerance, so any change in X or Y, however small,
                ' raises DrawMove. The empty Then branch leaves only the Else to act.
                If DisplayValue(PantographChannelAssignmentX + 1) = DisplayValueXOld And DisplayValue(PantographChannelAssignmentY + 1) = DisplayValueYOld Then
                Else
                    RaiseEvent DrawMove(DisplayValue(PantographChannelAssignmentX + 1), DisplayValue(PantographChannelAssignmentY + 1))
                    ' The stored coordinates change only when a move is raised, so each DrawMove
                    ' reports the first position that differs from the last one reported.
                    DisplayValueXOld = DisplayValue(PantographChannelAssignmentX + 1)
                    DisplayValueYOld = DisplayValue(PantographChannelAssignmentY + 1)
                End If
            End If
        End Sub

    End Class

End Module
