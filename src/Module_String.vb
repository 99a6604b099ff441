Module Module_String

#Region "functions"

    '   PAGE PARSING
    '   -----------------------------------------

    ''' <summary>
    ''' Finds the markers of my_Pattern ("m1|m2|...|end") one after the other in my_Data and returns
    ''' the text between the last two. A single marker returns "" and only finds the position. When
    ''' a marker is missing the result is "" and my_Data is left as it is. With my_Cut, my_Data is
    ''' cut to the text after the last marker, so the next call goes on from there.
    ''' Example: data "a[x]b[y]", pattern "[|]", cut: returns "x" and data becomes "b[y]"; the
    ''' next call returns "y" and the one after returns "" (no more "[").
    ''' </summary>
    Public Function Parse_Page_Data(ByRef my_Data As String, ByVal my_Pattern As String, ByVal my_Cut As Boolean, ByVal my_P4 As Boolean, ByVal my_P5 As Boolean, ByVal my_MatchCase As Boolean) As String
        ' my_P4 and my_P5 are always False in the callers. my_MatchCase is always True (exact
        ' comparison); False would compare ignoring case.
        If my_Data Is Nothing OrElse my_Pattern Is Nothing OrElse my_Pattern = "" Then Return ""
        Dim my_Markers() As String = my_Pattern.Split("|"c)
        Dim my_Compare As StringComparison = If(my_MatchCase, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
        Dim my_Pos As Integer = 0
        Dim my_Result As String = ""
        For my_I As Integer = 0 To my_Markers.Length - 1
            Dim my_Found As Integer = my_Data.IndexOf(my_Markers(my_I), my_Pos, my_Compare)
            If my_Found < 0 Then Return ""
            ' The text between the end of the second-last marker and the last marker.
            If my_I = my_Markers.Length - 1 And my_I > 0 Then my_Result = my_Data.Substring(my_Pos, my_Found - my_Pos)
            my_Pos = my_Found + my_Markers(my_I).Length
        Next
        If my_Cut Then my_Data = my_Data.Substring(my_Pos)
        Return my_Result
    End Function

#End Region '   functions

End Module
