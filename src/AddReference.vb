''' <summary>
''' Dialog for editing the build's referenced component files. Each row holds the file name in
''' column 0 and its folder in column 1, and callers rebuild the full path as folder &amp;
''' System.IO.Path.DirectorySeparatorChar &amp; name.
''' </summary>
Public Class AddReference

    Private Sub AddReference_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If FormMain.Parameters.ReferencedAssemblies.Count Then
            For i As Integer = 0 To FormMain.Parameters.ReferencedAssemblies.Count - 1
                AddListViewItem(GetFile(FormMain.Parameters.ReferencedAssemblies(i).ToString), GetFolder(FormMain.Parameters.ReferencedAssemblies(i).ToString))
            Next
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Call ApplyValues()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancelling leaves FormMain.Parameters.ReferencedAssemblies as it is, except for entries
    ''' Timer1_Tick already removed because their files went missing.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    ''' <summary>
    ''' The buttons and the matching context-menu items share the Add, Remove and RemoveAll helpers,
    ''' so a change to a helper covers both.
    ''' </summary>
    Private Sub Add_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Add_Button.Click
        Add()
    End Sub

    Private Sub Remove_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Remove_Button.Click
        Remove()
    End Sub

    Private Sub Remove_all_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Remove_all_Button.Click
        RemoveAll()
    End Sub


    Private Sub AddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToolStripMenuItem.Click
        Add()
    End Sub

    Private Sub RemoveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveToolStripMenuItem.Click
        Remove()
    End Sub

    Private Sub RemoveAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveAllToolStripMenuItem.Click
        RemoveAll()
    End Sub


    Private Sub Add()
        OpenFileDialog1.RestoreDirectory = True
        ' RestoreDirectory makes the dialog put the process's current directory back when it
        ' closes, so later relative paths are not affected by the folder the user browsed to.
        OpenFileDialog1.InitialDirectory = "C:\WINDOWS\Microsoft.NET\Framework"
        OpenFileDialog1.Filter = "Component Files (*.dll;*.tlb;*.olb;*.ocx;*.exe)|*.dll;*.tlb;*.olb;*.ocx;*.exe|All Files (*.*)|*.*"
        Dim objResult As DialogResult = OpenFileDialog1.ShowDialog()
        If objResult <> System.Windows.Forms.DialogResult.OK Then Exit Sub

        ' Each row's full path is rebuilt from its folder and name and compared with the chosen
        ' file. For example, the row "b.dll" in "C:\a" becomes "C:\a\b.dll", so picking that same
        ' file again is refused.
        If ListViewComponents.Items.Count Then
            For i As Integer = 0 To ListViewComponents.Items.Count - 1
                If ListViewComponents.Items(i).SubItems(1).Text + System.IO.Path.DirectorySeparatorChar + ListViewComponents.Items(i).SubItems(0).Text = OpenFileDialog1.FileName Then
                    MsgBox("Component """ + OpenFileDialog1.FileName + """ already exists.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Exit Sub
                End If
            Next
        End If
        AddListViewItem(GetFile(OpenFileDialog1.FileName), GetFolder(OpenFileDialog1.FileName))
    End Sub

    ''' <summary>
    ''' Only the list is cleared here; the references themselves are replaced only when OK runs
    ''' ApplyValues.
    ''' </summary>
    Private Sub RemoveAll()
        ListViewComponents.Items.Clear()
    End Sub


    Private Sub Remove()
        ' Runtime errors in this method are ignored rather than raised, including the one from
        ' reading Items(0) of an empty list.
        On Error Resume Next
        If ListViewComponents.Items(0).Text = "" Then Exit Sub

        ' The loop walks from the last index down, so removing a row never shifts a row not yet
        ' visited. For example, with rows 0 to 2 and rows 1 and 2 selected, i=2 removes row 2, i=1
        ' removes row 1, and row 0 stays.
        Dim i As Integer = ListViewComponents.Items.Count - 1
        Do While i >= 0
            If ListViewComponents.Items(i).Selected = True Then
                ListViewComponents.Items.Remove(ListViewComponents.Items(i))
            End If
            i -= 1
        Loop
    End Sub

    ''' <summary>
    ''' On each tick, rows whose file no longer exists are dropped, and their entries are removed
    ''' from FormMain.Parameters at once, without waiting for OK. The tick then sets the Remove and
    ''' Remove all buttons from the rows that are left and their selection.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If ListViewComponents.Items.Count Then
            Dim SelChanged As Boolean = False

            On Error Resume Next
            ' The loop runs backwards because rows can be removed inside it.
            For i As Integer = ListViewComponents.Items.Count - 1 To 0 Step -1
                If FileExistence(ListViewComponents.Items(i).SubItems(1).Text & System.IO.Path.DirectorySeparatorChar & ListViewComponents.Items(i).SubItems(0).Text) = False Then
                    If FormMain.Parameters.ReferencedAssemblies.Count Then
                        ' This inner loop also runs backwards, so every stored entry equal to the
                        ' missing path is removed, duplicates included.
                        For j As Integer = FormMain.Parameters.ReferencedAssemblies.Count - 1 To 0 Step -1
                            If FormMain.Parameters.ReferencedAssemblies(j).ToString = ListViewComponents.Items(i).SubItems(1).Text + System.IO.Path.DirectorySeparatorChar + ListViewComponents.Items(i).SubItems(0).Text Then
                                FormMain.Parameters.ReferencedAssemblies.RemoveAt(j)
                            End If
                        Next
                    End If
                    ListViewComponents.Items(i).Remove()
                    ' A removed row is skipped so that it cannot count toward the selection check.
                    Continue For
                End If
                ' Remove is enabled when any selected row is found; the scan goes on to every row.
                If ListViewComponents.Items(i).Selected = True Then
                    Remove_Button.Enabled = True
                    SelChanged = True
                End If
            Next
            ' Remove stays enabled only if at least one surviving row was selected during this
            ' scan.
            If SelChanged = False Then
                Remove_Button.Enabled = False
            End If
            Remove_all_Button.Enabled = True
        Else
            Remove_Button.Enabled = False
            Remove_all_Button.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the references from scratch in the list's order. Files missing at this moment are
    ''' left out.
    ''' </summary>
    Private Sub ApplyValues()
        ' The collection is cleared first, so rows the user removed leave no entry behind.
        FormMain.Parameters.ReferencedAssemblies.Clear()
        Dim Ref As String
        If ListViewComponents.Items.Count Then
            On Error Resume Next
            For i As Integer = 0 To ListViewComponents.Items.Count - 1
                Ref = ListViewComponents.Items(i).SubItems(1).Text & System.IO.Path.DirectorySeparatorChar & ListViewComponents.Items(i).SubItems(0).Text
                If FileExistence(Ref) Then
                    FormMain.Parameters.ReferencedAssemblies.Add(Ref)
                End If
            Next
        End If
        ' The form is closed here as well, before OK_Button_Click assigns its DialogResult.
        Me.Close()
    End Sub

    ''' <summary>
    ''' The name becomes the item text and the folder becomes subitem 1, which is the column layout
    ''' that every path rebuild depends on. intImage defaults to 0, so image index 0 is set unless a
    ''' negative value is passed.
    ''' </summary>
    Private Sub AddListViewItem(ByVal strName As String, Optional ByVal strSubitem1 As String = "", Optional ByVal intImage As Integer = 0)
        Dim myitem As New ListViewItem()
        Dim mysubitem As New ListViewItem.ListViewSubItem()
        myitem.Text = strName
        mysubitem.Text = strSubitem1
        myitem.SubItems.Add(mysubitem)
        ListViewComponents.Items.Add(myitem)

        'add images if specified
        If intImage > -1 Then
            myitem.ImageIndex = intImage
        End If
    End Sub

    ''' <summary>
    ''' FileInfo.Exists is false for a directory or a missing file, so such paths count as absent.
    ''' </summary>
    Private Function FileExistence(ByVal FullPath As String) As Boolean
        Dim File As New System.IO.FileInfo(FullPath)
        Return File.Exists()
    End Function

    ''' <summary>
    ''' Scans from the second-to-last character back to the last directory separator. For "C:\a\b.dll" (length 10),
    ''' the match is at position 5, so the result is the first 4 characters, "C:\a", with no
    ''' trailing backslash.
    ''' </summary>
    Public Function GetFolder(ByVal FullPath As String) As String
        Dim NameCount As Integer
        Dim PartName As String = ""
        For NameCount = 1 To Len(FullPath)
            ' Mid is 1-based, so position Len - NameCount moves one character left on each pass.
            If Mid(FullPath, Len(FullPath) - NameCount, 1) = System.IO.Path.DirectorySeparatorChar Then
                ' A length of Len - NameCount - 1 stops just before the separator.
                PartName = Mid(FullPath, 1, Len(FullPath) - NameCount - 1)
                Exit For
            End If

        Next
        GetFolder = PartName
    End Function

    ''' <summary>
    ''' Returns the text after the last directory separator, so "C:\a\b.dll" gives "b.dll" (start 10 - 5 + 1 = 6).
    ''' </summary>
    Public Function GetFile(ByVal FullPath As String) As String
        Dim NameCount As Integer
        Dim PartName As String = ""
        For NameCount = 1 To Len(FullPath)
            If Mid(FullPath, Len(FullPath) - NameCount, 1) = System.IO.Path.DirectorySeparatorChar Then
                ' The length argument may run past the end of the string; Mid then returns only
                ' the characters up to the end.
                PartName = Mid(FullPath, Len(FullPath) - NameCount + 1, Len(FullPath))
                Exit For
            End If
        Next
        GetFile = PartName
    End Function
End Class
