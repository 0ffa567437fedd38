Imports VB = Microsoft.VisualBasic

Partial Module General


    Sub LoadMainDatabase()
        ' StartupPath lacks a trailing backslash, so the separator is added here.
        gdbmainname = Application.StartupPath & "\ZENVIREL408_main.mdb"  'This will return a string value of the application path, i.e. C:\Program Files\...\ZENVIREL408_main.mdb

        'Load Database Variables
        InitiateVariables()
    End Sub

    ''' <summary>
    ''' Writes the bound values of a window's controls to their data sources, as Validate does;
    ''' Mono's ContainerControl.Validate does not, so the windows that save bound text call this.
    ''' </summary>
    Function ValidateBindings(ByVal container As Control) As Boolean
        For Each ctl As Control In container.Controls
            For Each b As Binding In ctl.DataBindings
                Try
                    b.WriteValue()
                Catch ex As ArgumentException
                    ' As in .NET, an empty box writes a null and text that does not convert is
                    ' not written.
                    If Convert.ToString(CallByName(ctl, b.PropertyName, CallType.Get)) = "" Then
                        b.BindingManagerBase.GetItemProperties()(b.BindingMemberInfo.BindingField).SetValue(b.BindingManagerBase.Current, DBNull.Value)
                    End If
                End Try
            Next
            ValidateBindings(ctl)
        Next
        Return True
    End Function

    Function GetConnectionStringMainDatabase() As String
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gdbmainname
    End Function

    Function GetConnectionStringProjectDatabase() As String
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gdbproject
    End Function

End Module
