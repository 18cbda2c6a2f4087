' Loads display and time preferences from configuration.xml in a fixed folder under the user's
' Documents and hands them out through getter functions. getUserSettings must be called first: it
' scans the file once and fills the private fields, and each getter only returns the field as it
' then stands. Before loading, or when the file is missing, strings are Nothing, numbers 0 and
' flags False. A few getters convert on the way out: text size is parsed from a string, and two
' flags come back as String and Integer.
Imports System.IO
Imports System.Xml

Public Class UserSettings
    Private MyDocuments As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
    ''' <summary>
    ''' The path ends with a separator so getUserSettings can append the file name by plain
    ''' concatenation, and Path.Combine roots it in the Documents folder.
    ''' </summary>
    Private ProgramFolder As String = Path.Combine(MyDocuments, "Northwind Addons\PSTC for GRL3 + GR2A\")
    Private ProgramServer As String = "http://addons.example/data/pstc/program_files/"

    Private timeZone As String
    Private utcOffset As Integer
    Private dst As Boolean
    Private timeFormat As String

    Private lineColor As String
    Private lineWidth As Integer
    Private pointOffset As Integer
    Private textFont As String
    Private textSize As String
    Private startCurrentPostion As Boolean

    Private pathcastOutput As String
    Private pathcastWindowColor As String
    Private pathcastTextColor As String
    Private pathcastTextFont As String
    Private pathcastTextSize As Integer
    Private groupByTime As Boolean

    ''' <summary>
    ''' Reads every node and, for each element whose name matches a known setting, reads its inner
    ''' XML into the matching field. Nesting is ignored, so a matching name anywhere counts, and a
    ''' later duplicate overwrites an earlier one. Callers get the results through the getters.
    ''' </summary>
    Public Function getUserSettings()
        ' With no file, the fields keep whatever they already held.
        If My.Computer.FileSystem.FileExists(ProgramFolder & "configuration.xml") Then
            Dim xmlRd As XmlReader = Nothing
            Try
                xmlRd = New XmlTextReader(ProgramFolder & "configuration.xml") With {.DtdProcessing = DtdProcessing.Ignore}
                While xmlRd.Read
                    Select Case xmlRd.NodeType
                        Case XmlNodeType.Element
                            If xmlRd.Name = "timeZone" Then
                                timeZone = xmlRd.ReadInnerXml.ToString
                            End If
                            If xmlRd.Name = "offset" Then
                                ' CInt converts the text, so "-5" gives -5; text that is not a
                                ' number throws and ends the scan through the Catch below.
                                utcOffset = CInt(xmlRd.ReadInnerXml.ToString)
                            End If
                            If xmlRd.Name = "dst" Then
                                ' Only the exact text "True" sets the flag; "true", "1" or an
                                ' empty element all give False.
                                If xmlRd.ReadInnerXml.ToString = "True" Then
                                    dst = True
                                Else
                                    dst = False
                                End If
                            End If
                            If xmlRd.Name = "timeFormat" Then
                                timeFormat = xmlRd.ReadInnerXml.ToString
                            End If
                            If xmlRd.Name = "lineColor" Then
                                lineColor = xmlRd.ReadInnerXml.ToString
                            End If
                            If xmlRd.Name = "lineWidth" Then
                                lineWidth = CInt(xmlRd.ReadInnerXml.ToString)
                            End If
                            If xmlRd.Name = "pointOffset" Then
                                pointOffset = CInt(xmlRd.ReadInnerXml.ToString)
                            End If
                            If xmlRd.Name = "textFont" Then
                                textFont = xmlRd.ReadInnerXml.ToString
                            End If
                            If xmlRd.Name = "textSize" Then
                                textSize = xmlRd.ReadInnerXml.ToString
                            End If
                            If xmlRd.Name = "startPosition" Then
                                Dim startPositionValue = xmlRd.ReadInnerXml.ToString
                                ' Same exact-match rule as dst.
                                If startPositionValue = "True" Then
                                    startCurrentPostion = True
                                Else
                                    startCurrentPostion = False
                                End If
                            End If
                            If xmlRd.Name = "outputFormat" Then
                                pathcastOutput = xmlRd.ReadInnerXml.ToString
                            End If
                            If xmlRd.Name = "pathcastWindowColor" Then
                                pathcastWindowColor = xmlRd.ReadInnerXml.ToString
                            End If
                            If xmlRd.Name = "pathcastTextColor" Then
                                pathcastTextColor = xmlRd.ReadInnerXml.ToString
                            End If
                            If xmlRd.Name = "pathcastTextFont" Then
                                pathcastTextFont = xmlRd.ReadInnerXml.ToString
                            End If
                            If xmlRd.Name = "pathcastTextSize" Then
                                pathcastTextSize = CInt(xmlRd.ReadInnerXml.ToString)
                            End If
                            If xmlRd.Name = "groupPathcastByTime" Then
                                Dim groupValue = xmlRd.ReadInnerXml.ToString
                                If groupValue = "True" Then
                                    groupByTime = True
                                Else
                                    groupByTime = False
                                End If
                            End If
                    End Select
                End While
            Catch ex As Exception

            Finally
                ' Runs whether or not parsing failed. The exception has already been discarded, so
                ' values read before the failure stay set and later settings keep their earlier
                ' values.
                If xmlRd IsNot Nothing Then xmlRd.Close()
            End Try
        End If
    End Function

    Public Function getProgramFolder() As String
        Return ProgramFolder
    End Function

    Public Function getTimeZone() As String
        Return timeZone
    End Function

    Public Function getUTCOffset() As Integer
        Return utcOffset
    End Function

    Public Function getDST() As Boolean
        Return dst
    End Function

    Public Function getTimeFormat() As String
        Return timeFormat
    End Function

    Public Function getLineColor() As String
        Return lineColor
    End Function

    Public Function getLineWidth() As Integer
        Return lineWidth
    End Function

    Public Function getPointOffset() As Integer
        Return pointOffset
    End Function

    Public Function getTextFont() As String
        Return textFont
    End Function

    Public Function getTextSize() As Integer
        ' textSize is stored as text and converted on each call, so a non-numeric value from the
        ' file makes this call throw, not getUserSettings.
        Return CInt(textSize)
    End Function

    Public Function getStartCurrentPostion() As String
        ' The Boolean flag is returned in its string form, "True" or "False".
        Return startCurrentPostion
    End Function

    Public Function getPathcastOutput() As String
        Return pathcastOutput
    End Function

    Public Function getPathcastWindowColor() As String
        Return pathcastWindowColor
    End Function

    Public Function getPathcastTextColor() As String
        Return pathcastTextColor
    End Function

    Public Function getPathcastTextFont() As String
        Return pathcastTextFont
    End Function

    Public Function getPathcastTextSize() As Integer
        Return pathcastTextSize
    End Function

    Public Function GroupPathcastByTime() As Integer
        ' The Boolean converts to Integer by Visual Basic rules: True comes back as -1 and False
        ' as 0.
        Return groupByTime
    End Function
End Class
