Imports System.Reflection

''' <summary>
''' Answers the next message box the code under test opens, as a user would: presses its first
''' button (OK or Yes) and gives back its message.
''' </summary>
Module Answer
    Function MessageOf(ByVal action As Action) As String
        Dim message As String = Nothing
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.GetType.Name = "MessageBoxForm" Then
                                           timer.Stop()
                                           message = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                                           CType(f.GetType.GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), Button())(0).PerformClick()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        action()
        timer.Stop()
        Return message
    End Function

    ''' <summary>
    ''' Cancels the next dialog the code under test opens, as a user would.
    ''' </summary>
    Sub Cancelled(ByVal action As Action)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.Modal Then
                                           timer.Stop()
                                           f.DialogResult = DialogResult.Cancel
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
