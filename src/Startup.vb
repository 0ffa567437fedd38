''' <summary>
''' Entry point whose Main only shows the main form, frmMain.
''' </summary>
Module Startup
    Sub Main()

        frmMain.Show()
    End Sub
End Module
