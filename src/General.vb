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
    Function ValidateBindings(ByVal container As Control, Optional ByVal edited As List(Of DataRowView) = Nothing) As Boolean
        Dim outermost As Boolean = edited Is Nothing
        If outermost Then edited = New List(Of DataRowView)
        For Each ctl As Control In container.Controls
            For Each b As Binding In ctl.DataBindings
                ' In one edit of the row, which the caller's EndEdit ends: on Mono a row's change
                ' otherwise refreshes the boxes not yet written. Text that does not convert is not
                ' written, as in .NET, since ConvertBindingsAsNet enables formatting.
                If b.BindingManagerBase.Position >= 0 Then
                    b.BindingManagerBase.Current.BeginEdit()
                    edited.Add(b.BindingManagerBase.Current)
                End If
                b.WriteValue()
            Next
            ValidateBindings(ctl, edited)
        Next
        ' A stored row whose boxes all hold its values stays unchanged, as .NET leaves it, so that
        ' saving does not write back values that another window has since stored.
        If outermost Then
            For Each view As DataRowView In edited.Distinct()
                If Not view.IsNew AndAlso view.Row.Table.Columns.Cast(Of DataColumn).All(Function(c) Convert.ToString(view.Row(c, DataRowVersion.Proposed)) = Convert.ToString(view.Row(c, DataRowVersion.Current))) Then view.CancelEdit()
            Next
        End If
        Return True
    End Function

    ''' <summary>
    ''' Converts a window's bound values as .NET does and Mono does not: in the designer's formats,
    ''' an empty box writes a null instead of holding the focus, a Boolean is a check box's
    ''' CheckState (a null Indeterminate), and a failed conversion does not stop the others.
    ''' </summary>
    Sub ConvertBindingsAsNet(ByVal container As Control)
        For Each ctl As Control In container.Controls
            For Each b As Binding In ctl.DataBindings
                ' Mono's Binding drops the designer's formattingEnabled argument.
                b.FormattingEnabled = True
                AddHandler b.Parse, AddressOf ParseAsNet
                AddHandler b.Format, AddressOf FormatAsNet
            Next
            ConvertBindingsAsNet(ctl)
        Next
    End Sub

    Private Sub ParseAsNet(ByVal sender As Object, ByVal e As ConvertEventArgs)
        If TypeOf e.Value Is CheckState Then
            e.Value = If(e.Value = CheckState.Indeterminate, DBNull.Value, e.Value = CheckState.Checked)
        ElseIf Convert.ToString(e.Value) = "" And e.DesiredType IsNot GetType(String) Then
            e.Value = DBNull.Value
        ElseIf e.DesiredType Is GetType(Double) Then
            ' A number shown in its format, "9,000" or "1.0E-006", reads back as in .NET.
            e.Value = Double.Parse(e.Value, Globalization.NumberStyles.Any)
        End If
    End Sub

    Private Sub FormatAsNet(ByVal sender As Object, ByVal e As ConvertEventArgs)
        If e.DesiredType Is GetType(CheckState) Then
            e.Value = If(IsDBNull(e.Value), CheckState.Indeterminate, If(e.Value, CheckState.Checked, CheckState.Unchecked))
        End If
    End Sub

    Function GetConnectionStringMainDatabase() As String
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gdbmainname
    End Function

    Function GetConnectionStringProjectDatabase() As String
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gdbproject
    End Function

End Module
