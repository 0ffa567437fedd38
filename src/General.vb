Imports VB = Microsoft.VisualBasic

Partial Module General


    Sub LoadMainDatabase()
        ' StartupPath lacks a trailing backslash, so the separator is added here.
        gdbmainname = Application.StartupPath & "\ZENVIREL408_main.mdb"  'This will return a string value of the application path, i.e. C:\Program Files\...\ZENVIREL408_main.mdb

        'Load Database Variables
        InitiateVariables()
    End Sub

    Function GetConnectionStringMainDatabase() As String
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gdbmainname
    End Function

    Function GetConnectionStringProjectDatabase() As String
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gdbproject
    End Function

End Module
