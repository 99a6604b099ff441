Imports Free_TvDB

'   the table class that all library code reads and writes through
Public Class Test_XMLDB

    ''' <summary>
    ''' Each call writes a new temp file: one placeholder row, two rows for id 1 with seasons 1 and
    ''' 2, and one row for id 2, plus an XML comment that is not a row.
    ''' </summary>
    Private Function Library_File() As String
        Dim my_File As String = Path.GetTempFileName
        File.WriteAllText(my_File, "<xml><!-- x --><series><id>[INTERNAL_USE]</id><season>x</season></series>" _
                          & "<series><id>1</id><season>1</season></series><series><id>1</id><season>2</season></series>" _
                          & "<series><id>2</id><season>1</season></series></xml>")
        Return my_File
    End Function

    <Fact>
    Public Sub Search_Finds_Rows_In_File_Order_And_No_Match_Is_Empty()
        Dim my_DB As New Class_XMLDB(Library_File)
        Assert.True(my_DB.DB_Open("", "id|season|watched"))
        Assert.True(my_DB.RS_Search("id='1'"))
        ' The two rows for id 1 come back in the order they have in the file.
        Assert.Equal({"1", "2"}, my_DB.RS_SearchResult.Select(Function(r) CStr(r("season"))).ToArray)
        Assert.False(my_DB.RS_Search("id='9'"))
        Assert.Empty(my_DB.RS_SearchResult)
        ' The unbalanced quote makes the query fail, so RS_Search returns False and DB_Error is
        ' set.
        Assert.False(my_DB.RS_Search("id='it's'"))
        Assert.NotEqual("", my_DB.DB_Error)
    End Sub

    <Fact>
    Public Sub Missing_Field_Is_Added_And_Rows_Are_Live()
        Dim my_DB As New Class_XMLDB(Library_File)
        my_DB.DB_Open("", "id|season|watched")
        my_DB.RS_Search("id='2'")
        ' The file has no watched element, but because watched is listed in DB_Open it can still
        ' be assigned on this row.
        my_DB.RS_SearchResult(0)("watched") = "1|2"
        ' The value set through the search result shows up in RS_Data(3), the row for id 2 after
        ' the placeholder and the two id 1 rows, so both arrays hold the same row objects.
        Assert.Equal("1|2", my_DB.RS_Data(3)("watched"))
    End Sub

    <Fact>
    Public Sub Delete_Inside_A_Loop_Keeps_The_Search_Result()
        Dim my_DB As New Class_XMLDB(Library_File)
        my_DB.DB_Open("", "")
        my_DB.RS_Search("id='1'")
        For i = 0 To my_DB.RS_SearchResult.Length - 1
            ' Each delete uses the season read from RS_SearchResult, so that array must stay
            ' unchanged while the loop removes rows.
            my_DB.RS_Delete("id='1' and season='" & my_DB.RS_SearchResult(i)("season") & "'")
        Next
        Assert.Equal(2, my_DB.RS_SearchResult.Length)
        ' Two of the four rows are deleted, and the search result still holds both entries it had
        ' before.
        Assert.Equal(2, my_DB.RS_Data.Length)
    End Sub

    <Fact>
    Public Sub New_Row_Is_Saved_At_The_End()
        Dim my_DB As New Class_XMLDB(Library_File)
        my_DB.DB_Open("", "id|season|lastupd")
        my_DB.RS_AddNew()
        my_DB.RS_NewDataRow.Item("id") = "3" : my_DB.RS_NewDataRow.Item("lastupd") = "2026-01-01"
        my_DB.RS_Save()
        ' The saved row is added after the four existing rows, at index 4.
        Assert.Equal("2026-01-01", my_DB.RS_Data(4)("lastupd"))
    End Sub

    <Fact>
    Public Sub Missing_File_Or_Table_Fails()
        Dim my_DB As New Class_XMLDB(Library_File)
        ' The file has no Episode table, so opening fails and RS_Data stays Nothing.
        Assert.False(my_DB.DB_Open("Episode", ""))
        Assert.Null(my_DB.RS_Data)
        ' A path to a file that does not exist also makes DB_Open return False.
        Assert.False(New Class_XMLDB("/nonexistent/x.xml").DB_Open("", ""))
    End Sub

End Class
