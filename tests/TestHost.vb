Imports System.Reflection
Imports System.Threading

'   Runs the program's windows on one UI thread, as the program does, and answers its message boxes
Public Module TestHost

    Private my_UIThread As Thread
    Private my_UIForm As Form
    Private my_Timer As Windows.Forms.Timer

    Public MsgBox_Texts As New List(Of String)                  'texts of the message boxes shown
    Public MsgBox_Answers As New Queue(Of DialogResult)         'answers to give (else Yes / OK)
    Public Dialog_Handler As Func(Of Form, Boolean)             'answers other modal windows

    Public ReadOnly StandIn_Port As String = If(Environment.GetEnvironmentVariable("STANDIN_PORT"), "8642")

    '   the data folder the program derives from its executable
    Public Function Data_Path() As String
        Return Path.GetDirectoryName(Application.ExecutablePath) & "/"
    End Function

    Private Sub Start_UI()
        If my_UIThread IsNot Nothing Then Return
        Dim my_Ready As New ManualResetEvent(False)
        my_UIThread = New Thread(Sub()
                                     my_UIForm = New Form
                                     Dim my_Handle = my_UIForm.Handle
                                     my_Timer = New Windows.Forms.Timer With {.Interval = 100}
                                     AddHandler my_Timer.Tick, AddressOf Answer_Dialogs
                                     my_Timer.Start()
                                     my_Ready.Set()
                                     Application.Run()
                                 End Sub)
        my_UIThread.SetApartmentState(ApartmentState.STA)
        my_UIThread.IsBackground = True
        my_UIThread.Start()
        my_Ready.WaitOne()
    End Sub

    '   runs the action on the UI thread and waits for it
    Public Sub UI(ByVal my_Action As Action)
        Start_UI()
        Dim my_Error As Exception = Nothing
        my_UIForm.Invoke(New Action(Sub()
                                        Try
                                            my_Action()
                                        Catch ex As Exception
                                            my_Error = ex
                                        End Try
                                    End Sub))
        If my_Error IsNot Nothing Then Throw New Exception(my_Error.ToString, my_Error)
    End Sub

    Public Function UI(Of T)(ByVal my_Func As Func(Of T)) As T
        Dim my_Result As T
        UI(Sub() my_Result = my_Func())
        Return my_Result
    End Function

    '   lets the UI thread run until the condition holds
    Public Function Wait_For(ByVal my_Condition As Func(Of Boolean), Optional ByVal my_Seconds As Integer = 30) As Boolean
        Dim my_End As Date = Now.AddSeconds(my_Seconds)
        Do While Now < my_End
            If UI(my_Condition) Then Return True
            Thread.Sleep(100)
        Loop
        Return False
    End Function

    Private Sub Answer_Dialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each my_Form As Form In Application.OpenForms.Cast(Of Form).ToList
            If my_Form.GetType.Name = "MessageBoxForm" Then
                If Not my_Form.Visible Then Continue For
                Dim my_Text = my_Form.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(my_Form)
                Dim my_Buttons As MessageBoxButtons = my_Form.GetType.GetField("msgbox_buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(my_Form)
                MsgBox_Texts.Add(my_Text)
                If MsgBox_Answers.Count > 0 Then
                    ' a box with OK alone can be answered with nothing else
                    my_Form.DialogResult = If(my_Buttons = MessageBoxButtons.OK, DialogResult.OK, MsgBox_Answers.Dequeue)
                ElseIf my_Buttons = MessageBoxButtons.YesNo Or my_Buttons = MessageBoxButtons.YesNoCancel Then
                    my_Form.DialogResult = DialogResult.Yes
                Else
                    my_Form.DialogResult = DialogResult.OK
                End If
            ElseIf my_Form.Modal AndAlso Dialog_Handler IsNot Nothing Then
                If Dialog_Handler(my_Form) Then Dialog_Handler = Nothing
            End If
        Next
    End Sub

    '   the main window, through the program's own default instance (default instances are kept per thread)
    Public Function Main_Window() As Free_TvDB.Form_Main
        Return UI(Function() Free_TvDB.My.MyProject.Forms.Form_Main)
    End Function

    '   a clean data folder whose settings point the program at the stand-in
    Public Sub Reset_Data(Optional ByVal my_Settings As String = "")
        Close_Main()
        For Each my_Dir In {"DB_Data", "BackupDB", "tempData"}
            If Directory.Exists(Data_Path() & my_Dir) Then Directory.Delete(Data_Path() & my_Dir, True)
        Next
        File.WriteAllText(Data_Path() & "Config.ini", "proxy=Y" & vbLf & "proxyAddress=127.0.0.1" & vbLf & "proxyPort=" & StandIn_Port & vbLf _
                          & "seriesLanguage=en" & vbLf & my_Settings)
        MsgBox_Texts.Clear() : MsgBox_Answers.Clear() : Dialog_Handler = Nothing
        ' the state a new start of the program has
        Free_TvDB.PRG_OFFLINE_Mode = False : Free_TvDB.PRG_Exit = False : Free_TvDB.GLB_Timer_CK_count = 0 : Free_TvDB.GLB_Timer_CK_onlyStats = False
    End Sub

    '   closes the main window (its data stays); the next start makes a new one
    Public Sub Close_Main()
        UI(Sub()
               If Free_TvDB.My.MyProject.Forms.m_Form_Main IsNot Nothing Then
                   Free_TvDB.My.MyProject.Forms.m_Form_Main.Close()
                   Free_TvDB.My.MyProject.Forms.Form_Main = Nothing
               End If
           End Sub)
    End Sub

    '   starts the main window as the program does
    Public Function Start_Main() As Free_TvDB.Form_Main
        ' the program's own Load handler runs first, then this one
        Dim my_Loaded As Boolean = False
        Free_TvDB.PRG_Exit = False                                  'as a new start of the program has it
        UI(Sub()
               AddHandler Free_TvDB.My.MyProject.Forms.Form_Main.Load, Sub() my_Loaded = True
               Free_TvDB.My.MyProject.Forms.Form_Main.Show()
           End Sub)
        Wait_For(Function() my_Loaded, 120)
        Return Main_Window()
    End Function

    '   a clean data folder and the main window started on it, as a new run of the program
    Public Function Fresh_Start(Optional ByVal my_Settings As String = "") As Free_TvDB.Form_Main
        Reset_Data(my_Settings)
        Return Start_Main()
    End Function

    '   raises a control's event as the user's action does: Click, MouseClick, MouseUp, KeyUp, ...
    Public Sub Raise(ByVal my_Control As Object, ByVal my_Event As String, Optional ByVal my_Button As MouseButtons = MouseButtons.Left, Optional ByVal my_Key As Keys = Keys.None)
        Dim my_Method = my_Control.GetType.GetMethods(BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).First(Function(m) m.Name = "On" & my_Event And m.GetParameters.Length = 1)
        Dim my_Type = my_Method.GetParameters(0).ParameterType
        Dim my_Args As EventArgs = EventArgs.Empty
        If my_Type Is GetType(MouseEventArgs) Or (my_Event = "Click" And TypeOf my_Control Is Control) Then my_Args = New MouseEventArgs(my_Button, 1, 5, 5, 0)
        If my_Type Is GetType(KeyEventArgs) Then my_Args = New KeyEventArgs(my_Key)
        UI(Sub() my_Method.Invoke(my_Control, {my_Args}))
    End Sub

    '   searches the stand-in and adds the series with this id (English row), as the user does
    Public Sub Add_Series(ByVal my_Search As String, ByVal my_ID As String, Optional ByVal my_Category As String = "TV Series")
        Dim my_Main = Main_Window()
        UI(Sub() my_Main.TB_SearchSeries.Text = my_Search)
        Raise(my_Main.Button_GetData, "Click")
        UI(Sub()
               For Each my_Item As ListViewItem In my_Main.ListView_SearchSeries.Items
                   my_Item.Checked = (my_Item.Text = my_ID And my_Item.SubItems(1).Tag = "en")
               Next
               my_Main.CB_Category.Text = my_Category
           End Sub)
        Raise(my_Main.Button_AddSeries, "Click")
    End Sub

    '   a right click on a tree node: the tree raises NodeMouseClick, which aims the series / season menus at it
    Public Sub Right_Click_Node(ByVal my_Main As Free_TvDB.Form_Main, ByVal my_Node As TreeNode)
        Dim my_Method = GetType(TreeView).GetMethod("OnNodeMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        UI(Sub() my_Method.Invoke(my_Main.TreeView_TV, {New TreeNodeMouseClickEventArgs(my_Node, MouseButtons.Right, 1, 5, 5)}))
    End Sub

    '   the value of a key in Config.ini (Nothing when the key is not there)
    Public Function Config_Value(ByVal my_Key As String) As String
        For Each my_Line In File.ReadAllLines(Data_Path() & "Config.ini")
            If my_Line.StartsWith(my_Key & "=") Then Return my_Line.Substring(my_Key.Length + 1)
        Next
        Return Nothing
    End Function

    '   the size of a log in the data folder (0 when there is none yet): where to read it from later
    Public Function Log_Size(ByVal my_File As String) As Long
        If Not File.Exists(Data_Path() & my_File) Then Return 0
        Return New FileInfo(Data_Path() & my_File).Length
    End Function

    '   a log (the stand-in's, written by another process, or the program's) from a position on
    Public Function Read_Log(ByVal my_File As String, ByVal my_From As Long) As String
        If Not File.Exists(Data_Path() & my_File) Then Return ""
        Using my_Stream As New FileStream(Data_Path() & my_File, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete)
            my_Stream.Position = Math.Min(my_From, my_Stream.Length)
            Using my_Reader As New StreamReader(my_Stream)
                Return my_Reader.ReadToEnd
            End Using
        End Using
    End Function

    '   waits until the log holds the text (the stand-in writes a line after its answer), then my_Settle ms more for lines that must not come
    Public Function Wait_Log(ByVal my_File As String, ByVal my_From As Long, ByVal my_Text As String, Optional ByVal my_Settle As Integer = 0) As String
        Dim my_End As Date = Now.AddSeconds(20)
        Do Until Read_Log(my_File, my_From).Contains(my_Text) Or Now > my_End
            Thread.Sleep(100)
        Loop
        Thread.Sleep(my_Settle)
        Return Read_Log(my_File, my_From)
    End Function

    '   the whole request log of the stand-in (it is still being written)
    Public Function StandIn_Log() As String
        Return Read_Log("standin.log", 0)
    End Function

    '   the whole log of the program, FreeTvDB.log ("" when there is none yet)
    Public Function Program_Log() As String
        Return Read_Log("FreeTvDB.log", 0)
    End Function

End Module
