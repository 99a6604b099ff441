Imports Free_TvDB

'   searching thetvdb (the stand-in) and adding series to the library
Public Class Test_Series

    <Fact>
    Public Sub Search_And_Add_Writes_The_Series_Files_And_The_Tree()
        Reset_Data()
        Dim my_Main = Start_Main()
        Add_Series("harbor", "70001")
        Assert.True(File.Exists(Data_Path() & "DB_Data/seriesData/70001.xml"))
        Assert.True(File.Exists(Data_Path() & "DB_Data/seriesData/70001-banners.xml"))
        Assert.True(File.Exists(Data_Path() & "DB_Data/seriesData/70001-actors.xml"))
        Dim my_DB As New Class_XMLDB(Data_Path() & "DB_Data/TvSeriesDB.xml")
        my_DB.DB_Open("", "")
        Assert.True(my_DB.RS_Search("id='70001'"))
        Assert.Equal(2, my_DB.RS_SearchResult.Length)
        Assert.Equal("TV Series", UI(Function() my_Main.TreeView_TV.Nodes(0).Text))
        Assert.Contains("Harbor Lights", UI(Function() my_Main.TreeView_TV.Nodes(0).Nodes(0).Text))
    End Sub

End Class
