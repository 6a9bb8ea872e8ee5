Imports System.Reflection

''' <summary>
''' Answers the next dialog the code under test opens, as a user would.
''' </summary>
Module Answer
    ''' <summary>
    ''' Presses the first button (OK or Yes) of the next message box and gives back its message.
    ''' </summary>
    Function MessageOf(ByVal action As Action) As String
        Dim message As String = Nothing
        Answering(Function(f)
                      If f.GetType.Name <> "MessageBoxForm" Then Return False
                      message = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                      CType(f.GetType.GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), Button())(0).PerformClick()
                      Return True
                  End Function, action)
        Return message
    End Function

    ''' <summary>
    ''' Cancels the next modal dialog.
    ''' </summary>
    Sub Cancelled(ByVal action As Action)
        Answering(Function(f)
                      If Not f.Modal Then Return False
                      f.DialogResult = DialogResult.Cancel
                      Return True
                  End Function, action)
    End Sub

    ''' <summary>
    ''' Runs the action while a timer offers each open form to answer until it takes one.
    ''' </summary>
    Private Sub Answering(ByVal answer As Func(Of Form, Boolean), ByVal action As Action)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If answer(f) Then
                                           timer.Stop()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        action()
        timer.Stop()
    End Sub

    Function NewFolder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function
End Module
