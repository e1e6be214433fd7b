Imports System.Threading
Imports Skyrim_NPC_Editor.My

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the form as the program does (its default instance, on a thread of its own) on the
''' stand-in install that stubs/GameData writes and registers, and pumps its messages.
''' </summary>
Public Module FormHarness
    Public ReadOnly InstallFolder As String = Path.Combine(Path.GetTempPath(), "npc-editor-tests", "install")
    Private InstallPath As String

    Public Function GetInstallPath() As String
        If InstallPath Is Nothing Then InstallPath = GameData.Install.Create(InstallFolder)
        Return InstallPath
    End Function

    Private ReadOnly Jobs As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private UiThread As Thread

    ''' <summary>
    ''' Runs Body with the started form; Loaded False leaves the wait for loading to Body. Every
    ''' form runs on one thread, since Mono's Windows Forms keep to the first UI thread.
    ''' </summary>
    Public Sub WithForm(Body As Action(Of frmMain), Optional Loaded As Boolean = True)
        SyncLock Jobs
            If UiThread Is Nothing Then
                UiThread = New Thread(Sub()
                                          For Each Job In Jobs.GetConsumingEnumerable()
                                              Job()
                                          Next
                                      End Sub) With {.IsBackground = True}
                UiThread.SetApartmentState(ApartmentState.STA)
                UiThread.Start()
            End If
        End SyncLock
        Dim Failure As Exception = Nothing
        Dim Done As New ManualResetEventSlim
        Jobs.Add(Sub()
                     Try
                         GetInstallPath()
                         Dim Form As frmMain = MyProject.Forms.frmMain
                         Try
                             Form.Show()
                             If Loaded Then WaitForLoad(Form)
                             Body(Form)
                         Finally
                             Form.timPreviewDraw.Stop()
                             Form.Dispose()
                         End Try
                     Catch ex As Exception
                         Failure = ex
                     End Try
                     Done.Set()
                 End Sub)
        Done.Wait()
        If Failure IsNot Nothing Then Throw New Exception("Form test failed: " & Failure.Message, Failure)
    End Sub

    ' Raises a control's protected On* event (trackbar scrolls, mouse), where a property set raises none.
    Public Sub Raise(Target As Control, Name As String, Args As EventArgs)
        Target.GetType.GetMethod(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Target, {Args})
    End Sub

    Public Sub WaitForLoad(Form As frmMain)
        WaitFor(Function() Form.cboNPCs.SelectedIndex >= 0 AndAlso Not Form.flpLoading.Visible)
    End Sub

    Public Sub WaitFor(Condition As Func(Of Boolean), Optional Seconds As Integer = 120)
        Dim Limit As Date = Date.Now.AddSeconds(Seconds)
        Do Until Condition()
            If Date.Now > Limit Then Throw New TimeoutException("The form did not get there in time.")
            Application.DoEvents()
            Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>
    ''' Answers the next file dialog as a user would: types FileName into its name box and presses
    ''' its accept button (Open or Save).
    ''' </summary>
    Public Sub AnswerNextFileDialog(FileName As String)
        Dim Answer As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler Answer.Tick,
            Sub()
                For Each Dialog As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If Not Dialog.GetType.FullName.EndsWith("DialogForm") Then Continue For
                    Answer.Stop()
                    Answer.Dispose()
                    For Each Box As Control In Dialog.Controls
                        If TypeOf Box Is ComboBox AndAlso CType(Box, ComboBox).DropDownStyle = ComboBoxStyle.DropDown AndAlso Box.GetType.Name = "ComboBox" Then Box.Text = FileName
                    Next
                    For Each Accept As Control In Dialog.Controls
                        If TypeOf Accept Is Button AndAlso (Accept.Text = "Open" OrElse Accept.Text = "Save") Then CType(Accept, Button).PerformClick()
                    Next
                Next
            End Sub
        Answer.Start()
    End Sub
End Module
