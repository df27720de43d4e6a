' Builds a ZPL print job for a small label by filling twelve caller-supplied text values into a
' fixed template. BuildLabelFormat strips the ZPL command prefixes from each value, puts them into
' TEMPLATE's numbered placeholders with String.Format, and returns the finished string, or logs
' the error and returns Nothing if any step throws.
Namespace VisibilityStation
Public Class PrinterLabel

    Public Const TEMPLATE As String = "^XA" & Chr(13) & Chr(10) & _
                                        "^MMT" & Chr(13) & Chr(10) & _
                                        "^PW591" & Chr(13) & Chr(10) & _
                                        "^LL0150" & Chr(13) & Chr(10) & _
                                        "^LS0" & Chr(13) & Chr(10) & _
                                        "^FT555,97^A0I,28,28^FH\^FD{0}^FS" & Chr(13) & Chr(10) & _
                                        "^FT430,97^A0I,28,28^FH\^FD{1}^FS" & Chr(13) & Chr(10) & _
                                        "^FT331,97^A0I,28,28^FH\^FD{2}^FS" & Chr(13) & Chr(10) & _
                                        "^FT555,64^A0I,23,24^FH\^FDC#^FS" & Chr(13) & Chr(10) & _
                                        "^FT527,64^A0I,23,24^FH\^FD{3}^FS" & Chr(13) & Chr(10) & _
                                        "^FT485,64^A0I,23,24^FH\^FD/^FS" & Chr(13) & Chr(10) & _
                                        "^FT460,64^A0I,23,24^FH\^FD{4}^FS" & Chr(13) & Chr(10) & _
                                        "^FT221,64^A0I,23,24^FH\^FD{5}^FS" & Chr(13) & Chr(10) & _
                                        "^FT133,64^A0I,23,24^FH\^FDX^FS" & Chr(13) & Chr(10) & _
                                        "^FT110,64^A0I,23,24^FH\^FD{6}^FS" & Chr(13) & Chr(10) & _
                                        "^FT496,30^A0I,23,24^FH\^FD{7}^FS" & Chr(13) & Chr(10) & _
                                        "^FT469,30^A0I,23,24^FH\^FD{8}^FS" & Chr(13) & Chr(10) & _
                                        "^FT445,30^A0I,23,24^FH\^FD{9}^FS" & Chr(13) & Chr(10) & _
                                        "^FT315,30^A0I,23,24^FH\^FD{10}^FS" & Chr(13) & Chr(10) & _
                                        "^FT225,30^A0I,23,24^FH\^FD{11}^FS" & Chr(13) & Chr(10) & _
                                        "^PQ1,0,1,Y^XZ " & Chr(13) & Chr(10)

    ''' <summary>
    ''' The parameters map in order to placeholders, so plbl04 becomes {3], which prints just after
    ''' the fixed "C#" text at x 527, y 64.
    ''' </summary>
    Public Shared Function BuildLabelFormat(plbl01 As String, _
                                            plbl02 As String, _
                                            plbl03 As String, _
                                            plbl04 As String, _
                                            plbl05 As String, _
                                            plbl06 As String, _
                                            plbl07 As String, _
                                            plbl08 As String, _
                                            plbl09 As String, _
                                            plbl10 As String, _
                                            plbl11 As String, _
                                            plbl12 As String) As String
        ' A Nothing argument makes its Replace call throw, so the Catch block below handles it and
        ' the method returns Nothing.
        Try
            Dim labelTemplate As String = PrinterLabel.TEMPLATE
            Dim args(11) As Object
            ' In ZPL, ^ and ~ start commands, so replacing them with spaces keeps the value from
            ' ending its field or sending commands to the printer. The string keeps its length, so
            ' "AB^FS" prints as "AB FS".
            args(0) = plbl01.Replace("^"c, " "c).Replace("~"c, " "c)
            args(1) = plbl02.Replace("^"c, " "c).Replace("~"c, " "c)
            args(2) = plbl03.Replace("^"c, " "c).Replace("~"c, " "c)
            args(3) = plbl04.Replace("^"c, " "c).Replace("~"c, " "c)
            args(4) = plbl05.Replace("^"c, " "c).Replace("~"c, " "c)
            args(5) = plbl06.Replace("^"c, " "c).Replace("~"c, " "c)
            args(6) = plbl07.Replace("^"c, " "c).Replace("~"c, " "c)
            args(7) = plbl08.Replace("^"c, " "c).Replace("~"c, " "c)
            args(8) = plbl09.Replace("^"c, " "c).Replace("~"c, " "c)
            args(9) = plbl10.Replace("^"c, " "c).Replace("~"c, " "c)
            args(10) = plbl11.Replace("^"c, " "c).Replace("~"c, " "c)
            args(11) = plbl12.Replace("^"c, " "c).Replace("~"c, " "c)
            ' Only the template's braces are parsed, so braces inside the argument values are
            ' printed as they are.
            Dim ret As String = String.Format(labelTemplate, args)

            Return ret
        Catch ex As Exception
            ' Only the exception message is logged, so the caller cannot tell which field failed.
            RenleTro.Logger.Log(RenleTro.Logger.LogLevel.Error, "BuildLabelFormat failed: {0}", ex.Message)
        End Try

        ' Reached only from the Catch path, so callers must check for Nothing before sending the
        ' result to a printer.
        Return Nothing
    End Function

End Class
End Namespace
