''' <summary>
''' Named values of the Excel menu events (CKmenueEvents) and of the display pass (STEUERFUNKTION.ValueUpdate).
''' </summary>
Module Konstanten
    Public Const LEDein As Boolean = True
    Public Const LEDaus As Boolean = False

    Public Const EinsKanal As Byte = 1
    Public Const ZweiKanal As Byte = 2
    Public Const DreiKanal As Byte = 3
    Public Const VierKanal As Byte = 4
    Public Const FuenfKanal As Byte = 5
    Public Const SechsKanal As Byte = 6
    Public Const MAX_KANAELE As Short = 6

    ''' <summary>
    ''' Column offsets and element numbers 1 to 4 of the four Excel columns of a channel; the column
    ''' codes of CollisionCheck are 1, 2, 4 and 8.
    ''' </summary>
    Public Const EinsProzessor As Integer = 1
    Public Const ZweiProzessoren As Integer = 2
    Public Const DreiProzessoren As Integer = 3
    Public Const VierProzessoren As Integer = 4
    Public Const AchtProzessoren As Integer = 8

    ''' <summary>
    ''' MessungsIndex of a channel without readings (Anfangszellesetzen, OpenExcel): the headers stand
    ''' in Anfangszeile, so the first reading goes one row below them (InTabelleEintragen).
    ''' </summary>
    Public Const NullIndex As Integer = 1
    Public Const Nix As Integer = 0

    ''' <summary>DisplayFixPoint off: the reading keeps its own length (WerteAktualisieren).</summary>
    Public Const blnNicht As Boolean = False
End Module
