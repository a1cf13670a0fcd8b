Imports System.Console
Imports System.Xml
Imports Microsoft.Office
Imports Microsoft.Office.Interop
Imports System.Management
Imports GalnoRix.Debug

Partial Module OpenSaveXML


    '###########################################################################
    ' XML WRITE and READ
    '###########################################################################

    ''' <summary>
    ''' Read XML data and set the variables
    ''' </summary>
    ''' <param name="FilePath">filepath from .cd2pc file</param>
    Public Sub XMLReader(ByVal FilePath As String)
        ' These four values are declared once and cleared for each element, so an element lacking
        ' Index, Index_m or Value does not pass on the value left by an earlier element.
        Dim Varname As String = ""
        Dim ParaIndex As String = ""
        Dim ParaIndex_m As String = ""
        Dim ParaValue As String = ""

        ' Set Flag that matrix is before reset
        RangMatrixIsCalculated = False

        ' open the XML document
        Dim XReader As XmlReader = New XmlTextReader(FilePath) With {.XmlResolver = Nothing}

        With XReader
          Try
            While (.Read())
                Select Case .NodeType

                    Case XmlNodeType.Element

                        If (.AttributeCount > 0) Then
                            ' Read the element name before moving to the attributes, because after
                            ' MoveToNextAttribute .Name returns the attribute name.
                            Varname = .Name
                            ParaIndex = ""
                            ParaIndex_m = ""
                            ParaValue = ""
                            While (.MoveToNextAttribute())

                                If .Name = "Index" Then
                                    ParaIndex = .Value
                                End If

                                If .Name = "Index_m" Then
                                    ParaIndex_m = .Value
                                End If


                                If .Name = "Value" Then
                                    ParaValue = .Value
                                End If
                            End While

                            ' Called once per element with attributes, even when none of Index,
                            ' Index_m or Value was found.
                            VariableSetzen(Varname, ParaIndex, ParaValue, ParaIndex_m)
                        End If

                    ' Text and comments are only written to the console and set no variable.
                    Case XmlNodeType.Text
                        WriteLine("Es folgt ein Text: " & .Value)


                    Case XmlNodeType.Comment
                        WriteLine("Es folgt ein Kommentar: " & .Value)

                End Select

            End While
          Finally
            .Close()
          End Try
        End With

    End Sub


End Module
