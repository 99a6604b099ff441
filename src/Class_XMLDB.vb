Imports System.IO

'   XML table access: one file, one selected table, rows read and written in memory
Public Class Class_XMLDB

    Private PRV_File As String                  'xml file of this db
    Private PRV_Table As DataTable              'selected table

    Public DB_Error As String = ""              'last error text
    Public RS_Data As DataRow()                 'all the rows of the selected table
    Public RS_SearchResult As DataRow()         'rows found by the last search
    Public RS_NewDataRow As DataRow             'row being added

    '   the file is only stored here: it is read by DB_Open
    Public Sub New(ByVal my_File As String)
        PRV_File = my_File
    End Sub

    '   load the file and select a table ("" = the first one), adding the listed fields it lacks
    Public Function DB_Open(Optional ByVal my_Table As String = "", Optional ByVal my_Fields As String = "") As Boolean
        PRV_Table = Nothing
        RS_Data = Nothing
        RS_SearchResult = Nothing
        Try
            Dim my_DS As New DataSet
            Using my_Stream As New FileStream(PRV_File, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                my_DS.ReadXml(my_Stream)
            End Using
            If my_Table = "" Then
                If my_DS.Tables.Count > 0 Then PRV_Table = my_DS.Tables(0)
            ElseIf my_DS.Tables.Contains(my_Table) Then
                PRV_Table = my_DS.Tables(my_Table)
            End If
            If PRV_Table Is Nothing Then
                DB_Error = "table " & my_Table & " not found in " & PRV_File
                Return False
            End If
            For Each my_Field As String In my_Fields.Split("|"c)
                If my_Field <> "" AndAlso Not PRV_Table.Columns.Contains(my_Field) Then PRV_Table.Columns.Add(my_Field, GetType(String))
            Next
            RS_Refresh()
            DB_Error = ""
            Return True
        Catch ex As Exception
            DB_Error = ex.Message
            Return False
        End Try
    End Function

    '   select the rows matching the filter (file order kept)
    Public Function RS_Search(ByVal my_Filter As String) As Boolean
        If PRV_Table Is Nothing Then
            RS_SearchResult = Nothing
            Return False
        End If
        Try
            RS_SearchResult = PRV_Table.Select(my_Filter)
            Return RS_SearchResult.Length > 0
        Catch ex As Exception
            DB_Error = ex.Message
            RS_SearchResult = Nothing
            Return False
        End Try
    End Function

    '   remove the rows matching the filter from memory; the last search result stays as it is
    Public Function RS_Delete(ByVal my_Filter As String) As Boolean
        If PRV_Table Is Nothing Then Return False
        Try
            For Each my_Row As DataRow In PRV_Table.Select(my_Filter)
                PRV_Table.Rows.Remove(my_Row)
            Next
            RS_Refresh()
            Return True
        Catch ex As Exception
            DB_Error = ex.Message
            Return False
        End Try
    End Function

    '   start a new row
    Public Sub RS_AddNew()
        RS_NewDataRow = PRV_Table.NewRow()
    End Sub

    '   append the new row to the table in memory
    Public Function RS_Save() As Boolean
        Try
            PRV_Table.Rows.Add(RS_NewDataRow)
            RS_Refresh()
            Return True
        Catch ex As Exception
            DB_Error = ex.Message
            Return False
        End Try
    End Function

    Private Sub RS_Refresh()
        RS_Data = PRV_Table.Select()
    End Sub

End Class
