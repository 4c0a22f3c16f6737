Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Stands in for the user at the modal dialogs that the program's code opens.
''' </summary>
Module Dialogs

    ''' <summary>
    ''' Runs action and answers each modal dialog it opens: records its text (a message box's
    ''' message, else its first TextBox), types reply into that TextBox when reply is given, and
    ''' presses OK.
    ''' </summary>
    Function Answer(ByVal action As Action, Optional ByVal reply As String = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim answered As New HashSet(Of Form)
        Using ticker As New Timer With {.Interval = 50}
            AddHandler ticker.Tick,
                Sub()
                    For Each dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso answered.Add(f)).ToArray()
                        Dim message As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        Dim input As TextBox = dialog.Controls.OfType(Of TextBox)().FirstOrDefault()
                        seen.Add(If(message IsNot Nothing, CStr(message.GetValue(dialog)), input?.Text))
                        If reply IsNot Nothing Then input.Text = reply
                        dialog.DialogResult = DialogResult.OK
                    Next
                End Sub
            ticker.Start()
            action()
        End Using
        Return seen
    End Function

    ''' <summary>
    ''' The program's main window as My.Forms gives it: a new one, shown.
    ''' </summary>
    Function NewMainWindow() As Network_Toolset.Form1
        Network_Toolset.My.MyProject.Forms.Form1 = Nothing
        Dim main As Network_Toolset.Form1 = Network_Toolset.My.MyProject.Forms.Form1
        main.Show()
        Return main
    End Function
End Module
