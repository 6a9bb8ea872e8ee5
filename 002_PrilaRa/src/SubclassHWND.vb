''' <summary>
''' Runs on every window message: while QueryCancelAutoPlay is zero, stops autorun and logs it, then
''' DoAction, ManageMemory, default handling.
''' </summary>
Public Class SubclassHWND
    Inherits NativeWindow

    Protected Overrides Sub WndProc(ByRef m As Message)

        If QueryCancelAutoPlay = 0 Then
            StopAutorun()
            jLog("Autorun OFF", False)

        End If
        DoAction(m)

        ManageMemory()
        MyBase.WndProc(m)
    End Sub
End Class
