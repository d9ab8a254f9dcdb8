''' <summary>
''' Drives the real forms through their controls, as a user would, on component files made in a
''' temporary folder. Forms that open modally are answered from a Windows Forms timer.
''' </summary>
Public Class AddReferenceTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    ''' <summary>
    ''' Each test gets a new instance, so every test starts with its own empty temporary folder and,
    ''' through References, an empty reference list.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Folder)
        ' References reaches the list through the FormMain default instance, so this also creates
        ' that instance for the test.
        References.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
        ' Assigning Nothing to a My.Forms default instance disposes it, so the next test's Main is
        ' a new FormMain with new Parameters.
        Global.Compiler.My.MyProject.Forms.FormMain = Nothing
    End Sub

    Private Shared ReadOnly Property Main As FormMain
        Get
            Return Global.Compiler.My.MyProject.Forms.FormMain
        End Get
    End Property

    Private Shared ReadOnly Property References As System.Collections.Specialized.StringCollection
        Get
            ' All tests read and change this one list, the same one that the dialog lists on Load
            ' and writes back on OK.
            Return Main.Parameters.ReferencedAssemblies
        End Get
    End Property

    ''' <summary>Makes the files and returns their full paths.</summary>
    Private Function MakeFiles(ByVal ParamArray Names As String()) As String()
        Return Names.Select(Function(Name)
                                Dim FullPath As String = Path.Combine(Folder, Name)
                                ' The files are empty because the tests only need them to exist;
                                ' the dialog drops rows whose files disappear.
                                File.WriteAllText(FullPath, "")
                                Return FullPath
                            End Function).ToArray()
    End Function

    ''' <summary>Lists the references and shows a dialog whose Load lists them.</summary>
    Private Function ShowDialogOn(ByVal ParamArray Names As String()) As AddReference
        ' References must be added before the dialog is created, because its Load lists them; Show
        ' opens it modelessly, so the test keeps control and drives its controls directly.
        References.AddRange(MakeFiles(Names))
        Dim Dialog As New AddReference
        Dialog.Show()
        Return Dialog
    End Function

    Private Shared Function Rows(ByVal Dialog As AddReference) As String()
        ' The first column is the file name and the second the folder, so Folder\A.dll gives
        ' "A.dll | " followed by Folder.
        Return Dialog.ListViewComponents.Items.Cast(Of ListViewItem).Select(Function(Item) Item.Text & " | " & Item.SubItems(1).Text).ToArray()
    End Function

    ''' <summary>Hands the next form that opens to Answer, from a timer, once it is shown.</summary>
    Private Shared Sub AnswerNextForm(ByVal Answer As Action(Of Form))
        ' The snapshot is taken before the form opens, so the tick can pick out the new form as
        ' the first visible one missing from it.
        Dim Before As Form() = Application.OpenForms.Cast(Of Form).ToArray()
        ' A Windows Forms timer ticks inside whatever message loop is running, including the modal
        ' loop of ShowDialog, so it can answer a form while PerformClick is still blocked.
        Dim Tick As New Timer With {.Interval = 20}
        AddHandler Tick.Tick, Sub()
                                  Dim Shown As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(Opened) Opened.Visible AndAlso Not Before.Contains(Opened))
                                  If Shown Is Nothing Then Return
                                  ' The timer is stopped before Answer runs, because Answer may
                                  ' open another modal form whose loop would let this timer tick
                                  ' again and answer the wrong form.
                                  Tick.Dispose()
                                  Answer(Shown)
                              End Sub
        Tick.Start()
    End Sub

    ''' <summary>Runs the message loop, and so Timer1, until Condition holds or 5 seconds pass.</summary>
    Private Shared Function WaitFor(ByVal Condition As Func(Of Boolean)) As Boolean
        Dim Deadline As Date = Now.AddSeconds(5)
        ' DoEvents pumps queued messages so timer ticks and control updates can run between
        ' checks; the deadline makes a stuck condition fail the test instead of hanging it.
        Do Until Condition() OrElse Now > Deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        ' Checked once more, so a condition that became true just as the deadline passed still
        ' counts.
        Return Condition()
    End Function

    ''' <summary>Opens the dialog from FormMain, hands it to Answer and returns once it closes.</summary>
    Private Shared Sub OpenFromMain(ByVal Answer As Action(Of AddReference))
        Main.Show()
        ' The answer is registered before the click, because PerformClick does not return until
        ' the modal dialog closes.
        AnswerNextForm(Sub(Shown) Answer(CType(Shown, AddReference)))
        Main.AddReference_Button.PerformClick()
    End Sub

    ''' <summary>Opens the dialog from FormMain, returns the rows its Load lists and cancels it.</summary>
    Private Shared Function RowsOnOpening() As String()
        Dim Listed As String() = Nothing
        OpenFromMain(Sub(Dialog)
                         Listed = Rows(Dialog)
                         ' Cancelling closes the dialog, which lets the blocked PerformClick in
                         ' OpenFromMain return, so Listed is set by then.
                         Dialog.Cancel_Button.PerformClick()
                     End Sub)
        Return Listed
    End Function

    <Fact>
    Public Sub StartShowsFormMainAsTheMainForm()
        Dim Program As Global.Compiler.My.MyApplication = Global.Compiler.My.MyProject.Application
        Dim Shown As Boolean = False
        AnswerNextForm(Sub(Opened)
                           ' Program.Run blocks in the application's message loop, so the check
                           ' and the Close happen from the timer; closing the main form ends Run.
                           Shown = Opened Is Main AndAlso Program.ApplicationContext.MainForm Is Main
                           Opened.Close()
                       End Sub)
        Program.Run(New String() {})
        Assert.True(Shown)
    End Sub

    <Fact>
    Public Sub OpenListsEveryReferenceByNameAndFolder()
        References.AddRange(MakeFiles("A.dll", "B.dll"))
        Assert.Equal({"A.dll | " & Folder, "B.dll | " & Folder}, RowsOnOpening())
    End Sub

    <Fact>
    Public Sub AddListsTheChosenFileOnceAndReportsADuplicate()
        Dim Chosen As String = MakeFiles("A.dll")(0)
        Dim Message As String = Nothing, Title As String = Nothing
        Using Dialog As AddReference = ShowDialogOn()
            Dialog.OpenFileDialog1.FileName = Chosen
            ' The form that opens is accepted through its AcceptButton, which adds the preset
            ' file.
            AnswerNextForm(Sub(Opened) Opened.AcceptButton.PerformClick())
            Dialog.Add_Button.PerformClick()
            Assert.Equal({"A.dll | " & Folder}, Rows(Dialog))

            AnswerNextForm(Sub(Opened)
                               ' Registered before the form is accepted, because accepting it a
                               ' second time raises the duplicate message box modally.
                               AnswerNextForm(Sub(Box)
                                                  Title = Box.Text
                                                  ' The box's Text is its title, so the message is
                                                  ' read by reflection from a non-public field.
                                                  Message = CStr(Box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Box))
                                                  Box.AcceptButton.PerformClick()
                                              End Sub)
                               Opened.AcceptButton.PerformClick()
                           End Sub)
            Dialog.AddToolStripMenuItem.PerformClick()
            ' The duplicate is reported but not added again, so the list still has one row.
            Assert.Equal({"A.dll | " & Folder}, Rows(Dialog))
        End Using
        Assert.Equal("Component """ & Chosen & """ already exists.", Message)
        Assert.Equal("Compiler", Title)
    End Sub

    <Fact>
    Public Sub RemoveTakesOutTheSelectedRows()
        Using Dialog As AddReference = ShowDialogOn("A.dll", "B.dll", "C.dll")
            Dialog.ListViewComponents.Items(0).Selected = True
            Dialog.ListViewComponents.Items(2).Selected = True
            ' With rows 0 and 2 of A, B and C selected, only B remains; the menu item then removes
            ' the last row the same way.
            Dialog.Remove_Button.PerformClick()
            Assert.Equal({"B.dll | " & Folder}, Rows(Dialog))
            Dialog.ListViewComponents.Items(0).Selected = True
            Dialog.RemoveToolStripMenuItem.PerformClick()
            Assert.Empty(Rows(Dialog))
        End Using
    End Sub

    <Fact>
    Public Sub RemoveAllEmptiesTheList()
        Using Dialog As AddReference = ShowDialogOn("A.dll", "B.dll")
            Dialog.Remove_all_Button.PerformClick()
            Assert.Empty(Rows(Dialog))
            ' This row has no folder column; the check shows that Remove All also clears rows
            ' added after opening.
            Dialog.ListViewComponents.Items.Add("C.dll")
            Dialog.RemoveAllToolStripMenuItem.PerformClick()
            Assert.Empty(Rows(Dialog))
        End Using
    End Sub

    <Fact>
    Public Sub WatchDropsVanishedFilesAtOnceAndSetsTheButtons()
        Using Dialog As AddReference = ShowDialogOn("A.dll", "B.dll")
            ' WaitFor is needed because the button states are updated from the message loop, not
            ' as the rows change.
            Assert.True(WaitFor(Function() Dialog.Remove_all_Button.Enabled AndAlso Not Dialog.Remove_Button.Enabled))
            Dialog.ListViewComponents.Items(1).Selected = True
            Assert.True(WaitFor(Function() Dialog.Remove_Button.Enabled))

            File.Delete(Path.Combine(Folder, "B.dll"))
            ' The deleted file's row goes without any click, and Remove turns off because the
            ' selected row was the one removed.
            Assert.True(WaitFor(Function() Rows(Dialog).Length = 1 AndAlso Not Dialog.Remove_Button.Enabled))
            Assert.Equal({"A.dll | " & Folder}, Rows(Dialog))
            ' The vanished file is taken out of the compiler parameters at once, not only from the
            ' list.
            Assert.Equal({Path.Combine(Folder, "A.dll")}, References.Cast(Of String))

            Dialog.Remove_all_Button.PerformClick()
            Assert.True(WaitFor(Function() Not Dialog.Remove_all_Button.Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub WatchDropsAVanishedFileAboveASelectedRow()
        Using Dialog As AddReference = ShowDialogOn("A.dll", "B.dll")
            Dialog.ListViewComponents.Items(1).Selected = True
            File.Delete(Path.Combine(Folder, "A.dll"))
            Assert.True(WaitFor(Function() Rows(Dialog).Length = 1))
            ' Removing a row above the selection leaves the selected row B in place.
            Assert.Equal({"B.dll | " & Folder}, Rows(Dialog))
            Assert.Equal({Path.Combine(Folder, "B.dll")}, References.Cast(Of String))
        End Using
    End Sub

    <Fact>
    Public Sub OkStoresTheRowsWhoseFilesExistAndOpeningAgainListsThem()
        References.AddRange(MakeFiles("A.dll", "B.dll", "C.dll"))
        OpenFromMain(Sub(Dialog)
                         Dialog.ListViewComponents.Items(1).Selected = True
                         Dialog.RemoveToolStripMenuItem.PerformClick()
                         File.Delete(Path.Combine(Folder, "C.dll"))
                         ' B was removed and C no longer exists, so OK stores only A.
                         Dialog.OK_Button.PerformClick()
                     End Sub)
        Assert.Equal({Path.Combine(Folder, "A.dll")}, References.Cast(Of String))
        Assert.Equal({"A.dll | " & Folder}, RowsOnOpening())
    End Sub

    <Fact>
    Public Sub OkKeepsTheListsOrder()
        Dim Files As String() = MakeFiles("A.dll", "B.dll")
        References.AddRange(Files)
        OpenFromMain(Sub(Dialog) Dialog.OK_Button.PerformClick())
        ' An unchanged OK writes the paths back in the order they were listed.
        Assert.Equal(Files, References.Cast(Of String))
    End Sub

    <Fact>
    Public Sub CancelLeavesTheReferencesAsTheyWere()
        References.AddRange(MakeFiles("A.dll"))
        OpenFromMain(Sub(Dialog)
                         Dialog.Remove_all_Button.PerformClick()
                         ' Remove All followed by Cancel must not touch the stored references.
                         Dialog.Cancel_Button.PerformClick()
                     End Sub)
        Assert.Equal({Path.Combine(Folder, "A.dll")}, References.Cast(Of String))
    End Sub

    <Fact>
    Public Sub GetFolderAndGetFileSplitAFullPath()
        Using Dialog As New AddReference
            Dim FullPath As String = Path.Combine(Folder, "A.dll")
            ' The folder comes back with no trailing separator, so it equals Folder exactly.
            Assert.Equal(Folder, Dialog.GetFolder(FullPath))
            Assert.Equal("A.dll", Dialog.GetFile(FullPath))
        End Using
    End Sub
End Class
