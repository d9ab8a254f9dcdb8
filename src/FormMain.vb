''' <summary>
''' The main window. It holds the build's compiler parameters, whose referenced assemblies the
''' Add Reference dialog edits.
''' </summary>
Public Class FormMain

    Public Parameters As New System.CodeDom.Compiler.CompilerParameters

    Private Sub AddReference_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddReference_Button.Click
        Using Dialog As New AddReference
            Dialog.ShowDialog(Me)
        End Using
    End Sub
End Class
