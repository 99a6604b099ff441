Imports Free_TvDB

'   the main window started as the program starts it
Public Class Test_Start

    <Fact>
    Public Sub Start_Offline_Opens_An_Empty_Library_And_Close_Saves_The_Window_For_The_Next_Start()
        ' a proxy port where nothing listens: no server can be reached
        Reset_Data()
        File.WriteAllText(Data_Path() & "Config.ini", "proxy=Y" & vbLf & "proxyAddress=127.0.0.1" & vbLf & "proxyPort=1" & vbLf & "seriesLanguage=en" & vbLf)
        Dim my_Main = Start_Main()
        Assert.True(UI(Function() my_Main.Visible And my_Main.Label_Offline.Visible))
        Assert.True(PRG_OFFLINE_Mode)
        Assert.Contains("TV Series", UI(Function() my_Main.CB_Category.Items.Cast(Of Object).Select(Function(i) CStr(i)).ToList))
        Assert.Equal(0, UI(Function() my_Main.TreeView_TV.Nodes.Count))
        Assert.Contains("(0 series", UI(Function() my_Main.Text))
        UI(Sub() my_Main.Location = New Point(12, 34))
        UI(Sub() my_Main.Close())
        Dim my_Config = File.ReadAllText(Data_Path() & "Config.ini")
        Assert.Contains("formX=12", my_Config)
        Assert.Contains("formY=34", my_Config)
        Assert.Contains("formW=", my_Config)
        Assert.True(PRG_Exit)
        ' the next start puts the window back there
        my_Main = Start_Main()
        Assert.Equal(New Point(12, 34), UI(Function() my_Main.Location))
        Close_Main()
    End Sub

End Class
