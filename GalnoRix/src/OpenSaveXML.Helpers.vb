' Provides two standalone helpers: one rebuilds a System.Drawing.Color from the text that
' Color.ToString produces, and the other asks WMI for the operating system's architecture string.
' The colour parser handles three forms in order: the Empty marker, a bare name in brackets, and
' an ARGB list with A=, R=, G= and B= fields. The architecture query returns a default text when
' no instance has the property and an empty string when the query throws.
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Drawing.Color
Imports EXCEL = Microsoft.Office.Interop.Excel
Imports OFFICE = Microsoft.Office.Core
Imports System
Imports System.Management

Partial Module OpenSaveXML
    Public Function str2Color(ByVal Input As String) As System.Drawing.Color
        If InStr(Input, "Empty") > 0 Then
            Return System.Drawing.Color.Empty
        End If
        ' A named or known colour prints as "Color [Name]", also with no channel fields.
        If InStr(Input, "=") = 0 Then
            Return System.Drawing.Color.FromName(Trim(Replace(Mid(Input, InStr(Input, "[") + 1), "]", "")))
        End If
        Dim Alpha As Byte
        Dim Red As Byte
        Dim Green As Byte
        Dim Blue As Byte
        Dim Pos As Integer
        Dim Value As String
        ' Each channel is read from the first occurrence of its capital letter: in "Color [A=255,
        ' R=10, G=20, B=30]" the five-character slice "A=255" becomes "255" once the letter and
        ' "=" are removed, while "R=10," becomes "10," and passes through NumericString; CByte
        ' throws if a value exceeds 255.
        Pos = InStr(Input, "A")
        Value = Mid(Input, Pos, 5)
        Value = Replace(Value, "A", "")
        Value = Replace(Value, "=", "")
        Alpha = CByte(STRINGFUNCTIONS.NumericString(Value))
        Pos = InStr(Input, "R")
        Value = Mid(Input, Pos, 5)
        Value = Replace(Value, "R", "")
        Value = Replace(Value, "=", "")
        Red = CByte(STRINGFUNCTIONS.NumericString(Value))
        Pos = InStr(Input, "G")
        Value = Mid(Input, Pos, 5)
        Value = Replace(Value, "G", "")
        Value = Replace(Value, "=", "")
        Green = CByte(STRINGFUNCTIONS.NumericString(Value))
        Pos = InStr(Input, "B")
        Value = Mid(Input, Pos, 5)
        Value = Replace(Value, "B", "")
        Value = Replace(Value, "=", "")
        Blue = CByte(STRINGFUNCTIONS.NumericString(Value))
        str2Color = System.Drawing.Color.FromArgb(Alpha, Red, Green, Blue)
    End Function

    Function GetOSArchitecture() As String
        ' OSArchitecture string
        ' 32-Bit or 64-Bit. Note: value is localized to ONLY work on English language operating systems. 
        Dim oClass As ManagementClass = Nothing
        ' Stays "32-Bit" when no instance exposes OSArchitecture.
        Dim sOutput As String = "32-Bit"

        Try
            'WMI class that provides the OS information
            oClass = New System.Management.ManagementClass("Win32_OperatingSystem")

            For Each oObject As ManagementObject In oClass.GetInstances()
                For Each objProperty As PropertyData In oObject.Properties
                    'Looking for the OSArchitecture property
                    If objProperty.Name = "OSArchitecture" Then
                        sOutput = objProperty.Value.ToString()
                        Exit For
                    End If
                Next
            Next

        Catch

            sOutput = String.Empty

        Finally

            If (oClass IsNot Nothing) Then
                oClass.Dispose()
            End If

        End Try

        Return sOutput

    End Function


End Module
