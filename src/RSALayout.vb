' Edits a project's runway RSA settings through data-bound controls and manages the Excel
' workbooks drawn for each runway's overrun, undershoot and veer-off areas. Rows of
' RWY_Characteristics are loaded into the form's data set and filtered to the current project.
' Edits reach the database through Validate, EndEdit and then the table adapter's Update, in that
' order. The Excel handlers copy a chosen workbook into the project's RSA Drawings folder, create
' one from a template beside the executable, or reopen one by the bare file name kept in a text
' box. Side widths and the veer-off file name are also written over ADODB into the record whose
' RWY_ID is what RWYtoRSA returns for the selected runway.
Imports Microsoft.Office.Interop

Public Class RSALayout

    ' Mono does not write bound text to the data source on Validate; this does.
    Friend Shadows Function Validate() As Boolean
        Return ValidateBindings(Me)
    End Function

    ''' <summary>
    ''' Shared by the overrun, undershoot and open handlers; each click replaces them with a new
    ''' Excel instance, so they only ever point at the latest workbook opened.
    ''' </summary>
    Dim xlApp As Excel.Application
    Dim xlBook As Excel.Workbook

    ''' <summary>
    ''' Only drops the form's references to Excel; Quit is not called here, so any workbook the user
    ''' still has open stays open.
    ''' </summary>
    Private Sub RSALayout_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        xlBook = Nothing
        xlApp = Nothing

    End Sub

    Private Sub RSALayout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs before Fill so the binding setup is in place when the rows arrive.
        ConvertBindingsAsNet(Me)

        Me.RWY_CharacteristicsTableAdapter.Fill(Me.ZENVIREL408_mainDataSet.RWY_Characteristics)

        ' The project ID is concatenated into the filter expression, so only this project's
        ' runways show in the bound controls and the runway list.
        Me.RWY_CharacteristicsBindingSource.Filter = "[Project ID] = " & Convert.ToString(gnumprojectID)

        ' Fill and the filter have already run by this point; with no project loaded, the form
        ' warns and closes without setting the tooltips.
        If gdbproject = "" Then
            MessageBox.Show("Project has not been loaded. Please select a project prior to run the analysis.", "Project is required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Close()
        Else

            Call ToolTip1.SetToolTip(Side_RSA_right_widthTextBox, "Number >= 0")
            Call ToolTip1.SetToolTip(Side_RSA_left_widthTextBox, "Number >= 0")

        End If

    End Sub

    Private Sub cmdBrowseOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseOR.Click

        ' Pode inserir uma pasta inicial ('C:\')

        Dim strinitialdir As String = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\"

        OpenFileDialog1.InitialDirectory = strinitialdir
        ' Clearing the name first means a cancelled dialog leaves it empty, which is what the If
        ' below tests, because the dialog result itself is ignored.
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Title = "Select Excel File Containing RSA Drawing for Overrun - " & ComboBox1.SelectedItem("RWY_ID")

        OpenFileDialog1.ShowDialog()

        If OpenFileDialog1.FileName <> "" Then

            ' Each browse starts a separate Excel instance and shows it maximized, so the user
            ' sees the workbook that gets copied.
            xlApp = CreateObject("Excel.Application")
            xlBook = xlApp.Workbooks.Open(OpenFileDialog1.FileName)

            xlApp.WindowState = Excel.XlWindowState.xlMaximized
            xlApp.Visible = True

            ' InStrRev gives the 1-based position of the last separator and Right keeps what
            ' follows it. For "C:\a\b.xlsx" (length 11, last "\" at 5) this keeps the 6 characters
            ' "b.xlsx". With no separator, the position is 0 and the whole name is kept.
            Dim ini_file_name As Integer = InStrRev(OpenFileDialog1.FileName, IO.Path.DirectorySeparatorChar)
            Dim end_file_name As Integer = Len(OpenFileDialog1.FileName)

            ' From here on, any failure, including SaveAs, jumps to errorhandler1. That handler
            ' quits Excel and leaves the text box unchanged.
            On Error GoTo errorhandler1

            ' Saves a copy under the same name in the project's RSA Drawings folder with
            ' FileFormat 51. Only that bare name is stored, and the open handlers rebuild the path
            ' from this folder.
            xlApp.ActiveWorkbook.SaveAs(Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\" & Microsoft.VisualBasic.Right(OpenFileDialog1.FileName, end_file_name - ini_file_name), FileFormat:=51)

            RSA_file_overrunTextBox.Text = Microsoft.VisualBasic.Right(OpenFileDialog1.FileName, end_file_name - ini_file_name)

            ' On success this skips Quit, so Excel stays open showing the saved copy.
            GoTo line1

errorhandler1:

            xlApp.Quit()

line1:

        End If

    End Sub

    Private Sub cmdDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDone.Click

        Me.Validate()
        ' EndEdit commits the pending row edit so Update sees it; calling Update first would leave
        ' the last edit unwritten.
        Me.RWY_CharacteristicsBindingSource.EndEdit()
        Me.RWY_CharacteristicsTableAdapter.Update(Me.ZENVIREL408_mainDataSet.RWY_Characteristics)

        Me.Close()

    End Sub

    ''' <summary>
    ''' Runs the same save sequence as cmdDone without closing the form.
    ''' </summary>
    Private Sub RWY_CharacteristicsBindingNavigatorSaveItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Validate()
        Me.RWY_CharacteristicsBindingSource.EndEdit()
        Me.RWY_CharacteristicsTableAdapter.Update(Me.ZENVIREL408_mainDataSet.RWY_Characteristics)

    End Sub

    'VALIDAÇãO DE DADOS

    Private Sub RSA_file_overrunTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RSA_file_overrunTextBox.TextChanged

        ' Runs on every text change, including assignments made by the browse and new handlers. It
        ' writes any pending row changes in the data set through the adapter.
        Me.RWY_CharacteristicsTableAdapter.Update(Me.ZENVIREL408_mainDataSet)

    End Sub

    Private Sub RSA_file_undershootTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RSA_file_undershootTextBox.TextChanged

        Me.RWY_CharacteristicsTableAdapter.Update(Me.ZENVIREL408_mainDataSet)

    End Sub

    Private Sub Side_RSA_right_widthTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Side_RSA_right_widthTextBox.TextChanged

        ' Fires on each keystroke in the width box; the tooltip set at load asks for a number of 0
        ' or more, but nothing here checks it.
        Me.RWY_CharacteristicsTableAdapter.Update(Me.ZENVIREL408_mainDataSet.RWY_Characteristics)

    End Sub

    Private Sub Side_RSA_left_widthTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Side_RSA_left_widthTextBox.TextChanged

        Me.RWY_CharacteristicsTableAdapter.Update(Me.ZENVIREL408_mainDataSet.RWY_Characteristics)

    End Sub

    Private Sub cmdBrowseUS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseUS.Click

        ' Pode inserir uma pasta inicial ('C:\')

        Dim strinitialdir As String = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\"

        OpenFileDialog1.InitialDirectory = strinitialdir
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Title = "Select Excel File Containing RSA Drawing for Undershoot - " & ComboBox1.SelectedItem("RWY_ID")

        OpenFileDialog1.ShowDialog()

        If OpenFileDialog1.FileName <> "" Then

            ' Same flow as the overrun browse, but the resulting name goes into the undershoot
            ' box.
            xlApp = CreateObject("Excel.Application")
            xlBook = xlApp.Workbooks.Open(OpenFileDialog1.FileName)

            xlApp.WindowState = Excel.XlWindowState.xlMaximized
            xlApp.Visible = True

            Dim ini_file_name As Integer = InStrRev(OpenFileDialog1.FileName, IO.Path.DirectorySeparatorChar)
            Dim end_file_name As Integer = Len(OpenFileDialog1.FileName)

            ' As in the overrun browse, a failed SaveAs quits Excel and leaves the undershoot box
            ' unchanged.
            On Error GoTo errorhandler1

            xlApp.ActiveWorkbook.SaveAs(Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\" & Microsoft.VisualBasic.Right(OpenFileDialog1.FileName, end_file_name - ini_file_name), FileFormat:=51)

            RSA_file_undershootTextBox.Text = Microsoft.VisualBasic.Right(OpenFileDialog1.FileName, end_file_name - ini_file_name)

            GoTo line1

errorhandler1:

            xlApp.Quit()

line1:

        End If


    End Sub

    Private Sub cmdNewOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewOR.Click

        ' Pode inserir uma pasta inicial ('C:\')
        Dim strinitialdir As String = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\"

        SaveFileDialog1.InitialDirectory = strinitialdir
        SaveFileDialog1.FileName = ""
        SaveFileDialog1.Title = "Select Name for New Excel File Containing RSA Drawing for Overrun - " & ComboBox1.SelectedItem("RWY_ID")

        SaveFileDialog1.ShowDialog()

        If SaveFileDialog1.FileName <> "" Then

            ' The template is read from the executable's folder, not the project folder. A missing
            ' template makes Open throw, because no error handler is set in this method.
            Dim workbook_RSA As String = Application.StartupPath & "\Template - RSA Drawing.xlsx"

            xlApp = CreateObject("Excel.Application")
            xlBook = xlApp.Workbooks.Open(workbook_RSA)
            ' SaveAs targets the path chosen in the dialog, which may lie outside RSA Drawings.
            ' cmdOpenOR later looks for the stored name only in that folder.
            xlApp.ActiveWorkbook.SaveAs(SaveFileDialog1.FileName)

            xlApp.WindowState = Excel.XlWindowState.xlMaximized
            xlApp.Visible = True

            Dim ini_file_name As Integer = InStrRev(SaveFileDialog1.FileName, IO.Path.DirectorySeparatorChar)
            Dim end_file_name As Integer = Len(SaveFileDialog1.FileName)
            ' Keeps only the part after the last separator, as in the browse handler.
            RSA_file_overrunTextBox.Text = Microsoft.VisualBasic.Right(SaveFileDialog1.FileName, end_file_name - ini_file_name)

        End If

    End Sub

    Private Sub cmdNewUS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewUS.Click

        Dim strinitialdir As String = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\"

        SaveFileDialog1.InitialDirectory = strinitialdir
        SaveFileDialog1.FileName = ""
        SaveFileDialog1.Title = "Select Name for New Excel File Containing RSA Drawing for Undershoot - " & ComboBox1.SelectedItem("RWY_ID")

        SaveFileDialog1.ShowDialog()

        If SaveFileDialog1.FileName <> "" Then

            Dim workbook_RSA As String = Application.StartupPath & "\Template - RSA Drawing.xlsx"

            xlApp = CreateObject("Excel.Application")
            xlBook = xlApp.Workbooks.Open(workbook_RSA)
            ' The template is saved under the new name right away, so the user edits the copy, not
            ' the template.
            xlApp.ActiveWorkbook.SaveAs(SaveFileDialog1.FileName)

            xlApp.WindowState = Excel.XlWindowState.xlMaximized
            xlApp.Visible = True

            Dim ini_file_name As Integer = InStrRev(SaveFileDialog1.FileName, IO.Path.DirectorySeparatorChar)
            Dim end_file_name As Integer = Len(SaveFileDialog1.FileName)
            RSA_file_undershootTextBox.Text = Microsoft.VisualBasic.Right(SaveFileDialog1.FileName, end_file_name - ini_file_name)

        End If


    End Sub

    Private Sub cmdOpenOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenOR.Click

        ' An empty box means no drawing has been recorded, so nothing opens.
        If RSA_file_overrunTextBox.Text <> "" Then

            ' The path is rebuilt from the startup path, project folder and stored name. The file
            ' must still exist there, or Open throws.
            Dim workbook_RSA As String = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\" & RSA_file_overrunTextBox.Text
            xlApp = CreateObject("Excel.Application")
            xlBook = xlApp.Workbooks.Open(workbook_RSA)

            xlApp.WindowState = Excel.XlWindowState.xlMaximized
            xlApp.Visible = True
        End If


    End Sub

    Private Sub cmdOpenUS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenUS.Click

        If RSA_file_undershootTextBox.Text <> "" Then

            ' Same path rule as the overrun open, using the undershoot name.
            Dim workbook_RSA As String = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\" & RSA_file_undershootTextBox.Text
            xlApp = CreateObject("Excel.Application")
            xlBook = xlApp.Workbooks.Open(workbook_RSA)

            xlApp.WindowState = Excel.XlWindowState.xlMaximized
            xlApp.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' Runs when the list is opened, before another runway can be picked. The current runway's
    ''' edits are saved first, then its side widths are copied to the other record.
    ''' </summary>
    Private Sub ComboBox1_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.DropDown

        Dim strrwyID As String
        Dim strrsaID As String
        Dim myrstinput As ADODB.Recordset
        Dim mydbinput As ADODB.Connection
        Dim cmdinput As ADODB.Command

        ' validar dados
        Me.Validate()
        ' EndEdit and Update come before the ADODB write so the adapter does not hold stale widths
        ' when the table is refilled at the end.
        Me.RWY_CharacteristicsBindingSource.EndEdit()
        Me.RWY_CharacteristicsTableAdapter.Update(Me.ZENVIREL408_mainDataSet.RWY_Characteristics)

        strrwyID = ComboBox1.SelectedItem("RWY_ID")
        ' The record edited below is the one whose RWY_ID equals this returned value, not the
        ' selected runway's own record.
        strrsaID = RWYtoRSA(strrwyID, "OR")

        mydbinput = New ADODB.Connection
        mydbinput.Provider = "Microsoft.Jet.OLEDB.4.0"
        mydbinput.Open(gdbmainname)

        ' Abre uma tabela de registos
        myrstinput = CreateObject("ADODB.Recordset")
        cmdinput = New ADODB.Command
        cmdinput.ActiveConnection = mydbinput
        ' The project ID is concatenated while the runway id goes in as a parameter. A Nothing id
        ' becomes "", which then only matches a row whose RWY_ID is empty.
        cmdinput.CommandText = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID & " AND [RWY_ID] = ?"
        cmdinput.Parameters.Append(cmdinput.CreateParameter("RWY_ID", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, If(strrsaID, "")))
        myrstinput.Open(cmdinput, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        ' When no row matches, EOF is true at once and nothing is written.
        If Not myrstinput.EOF Then
            ' confirmar se existe referencia e edita

            If Side_RSA_right_widthTextBox.Text = "" Then
                ' The two widths are stored crosswise: the right box feeds Side_RSA_left_width,
                ' and the left box below feeds Side_RSA_right_width. An empty box stores 0.
                myrstinput.Fields.Item("Side_RSA_left_width").Value = 0
            Else
                myrstinput.Fields.Item("Side_RSA_left_width").Value = Side_RSA_right_widthTextBox.Text
            End If

            If Side_RSA_left_widthTextBox.Text = "" Then
                myrstinput.Fields.Item("Side_RSA_right_width").Value = 0
            Else
                myrstinput.Fields.Item("Side_RSA_right_width").Value = Side_RSA_left_widthTextBox.Text
            End If

            ' Update writes the edited row through the optimistic-lock recordset before both
            ' objects are closed.
            myrstinput.Update()
        Else
            ' Não encontrado

        End If

        myrstinput.Close()
        mydbinput.Close()

        ' Refilling resets the bound list, which raises the ListChanged Reset handled just below.
        Me.RWY_CharacteristicsTableAdapter.Fill(Me.ZENVIREL408_mainDataSet.RWY_Characteristics)

    End Sub

    ' Mono's runway list drops its selection when the rows are reloaded; .NET keeps the current
    ' runway selected.
    Private Sub RWY_CharacteristicsBindingSource_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles RWY_CharacteristicsBindingSource.ListChanged
        ' Position is the binding source's current row, so the list shows the same runway again
        ' after a refill.
        If e.ListChangedType = System.ComponentModel.ListChangedType.Reset Then ComboBox1.SelectedIndex = RWY_CharacteristicsBindingSource.Position
    End Sub

    Private Sub chkICAO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkICAO.CheckedChanged

        If chkICAO.Checked = True Then
            ' The shared flag gbolICAO is true exactly when the box is checked.
            gbolICAO = True
        Else
            gbolICAO = False
        End If

    End Sub

    Private Sub cmdNewVO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewVO.Click

        ' An empty width is no number either.
        If Not IsNumeric(Side_RSA_right_widthTextBox.Text) Or Not IsNumeric(Side_RSA_left_widthTextBox.Text) Then

            MessageBox.Show("Lateral OFA Distance is missing.", "Data required", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        Else

            Dim strRWY1 As String
            Dim strRWY2 As String
            Dim strRSA1 As String
            Dim strRSA2 As String
            Dim SaveIni As Boolean
            Dim SaveName As String

            strRWY1 = ComboBox1.SelectedItem("RWY_ID")
            strRSA1 = RWYtoRSA(strRWY1, "OR")

            ' Val reads leading digits, so "09L" counts as 9. With "27" selected and "09"
            ' returned, 27 < 9 is false, so strRWY2 = "09", strRSA2 = "27", SaveIni = False, and
            ' the suggested name is "Side RSA 09-27".
            If Val(strRWY1) < Val(strRSA1) Then
                strRWY2 = strRWY1
                strRSA2 = strRSA1
                SaveIni = True
            Else
                strRWY2 = strRSA1
                strRSA2 = strRWY1
                SaveIni = False
            End If

            SaveName = "Side RSA " & strRWY2 & "-" & strRSA2

            ' Pode inserir uma pasta inicial ('C:\')
            Dim strinitialdir As String = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\"

            SaveFileDialog1.InitialDirectory = strinitialdir
            SaveFileDialog1.FileName = SaveName
            SaveFileDialog1.Title = "Select Name for New Excel File Containing RSA Drawing for Veer-Off - RWY " & strRWY2 & "-" & strRSA2

            ' The file name is preset to SaveName, so a cancelled dialog would still leave a name.
            ' Clearing it here keeps a cancel from creating a workbook.
            If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then SaveFileDialog1.FileName = ""


            If SaveFileDialog1.FileName <> "" Then

                Dim workbook_RSA As String = Application.StartupPath & "\Template - RSA Side Drawing.xlsx"

                ' These locals hide the form's fields, so this workbook is not tracked by them or
                ' touched at form close.
                Dim xlApp As Excel.Application
                Dim xlBook As Excel.Workbook

                xlApp = CreateObject("Excel.Application")
                xlBook = xlApp.Workbooks.Open(workbook_RSA)
                ' The border and cell edits below come after this SaveAs, so they exist only in
                ' the open Excel window until the user saves again.
                xlApp.ActiveWorkbook.SaveAs(SaveFileDialog1.FileName)

                Dim ini_file_name As Integer = InStrRev(SaveFileDialog1.FileName, IO.Path.DirectorySeparatorChar)
                Dim end_file_name As Integer = Len(SaveFileDialog1.FileName)
                RSA_file_veeroffTextBox.Text = Microsoft.VisualBasic.Right(SaveFileDialog1.FileName, end_file_name - ini_file_name)

                Dim xlsheet2 As Excel.Worksheet

                xlsheet2 = xlBook.Worksheets(1)
                ' The sheet must be unprotected before cells and borders are changed; it is
                ' protected again below.
                xlsheet2.Unprotect()

                'mostra o textbox
                ASDATextBox.Visible = True

                ' Val turns a blank or non-numeric entry into 0.
                xlsheet2.Range("N3").Value = Val(ASDATextBox.Text)
                ' E3 is the smallest multiple of 5 strictly above the wider width divided by 58. A
                ' width of 290 gives 290/58 = 5, truncated 5/5 = 1, so (1 + 1) * 5 = 10. Widths of
                ' 0 give 5.
                xlsheet2.Range("E3").Value = (Math.Truncate(Math.Max(Val(Side_RSA_left_widthTextBox.Text), Val(Side_RSA_right_widthTextBox.Text)) / 58 / 5) + 1) * 5

                Dim i_col As Integer
                Dim j_col As Integer

                ' The lower-numbered end is labelled at row 1 and the higher one at row 257, the
                ' row after the last bordered row.
                xlsheet2.Range("BI1").Value = strRWY2
                xlsheet2.Range("BI257").Value = strRSA2

                ' When the selected runway is the lower-numbered end, its right width places the
                ' line at or left of column BI and its left width the line right of column 67.
                ' Otherwise the two widths swap roles.
                If SaveIni = True Then
                    ' The wider side divided by E3 rounds to at most 58, so i_col cannot fall
                    ' below 3. Column BI, labelled above, is column 61, the base for i_col. With
                    ' E3 = 10, a right width of 400 gives i_col 61 - 40 = 21 and a left width of
                    ' 500 gives j_col 50 + 67 = 117. Math.Round rounds halves to even. Both widths
                    ' were checked to be numbers before the dialog.
                    i_col = Math.Max(61 - Math.Round(Side_RSA_right_widthTextBox.Text / xlsheet2.Range("E3").Value, 0), 3)
                    j_col = Math.Max(Math.Round(Side_RSA_left_widthTextBox.Text / xlsheet2.Range("E3").Value, 0) + 67, 3)

                    ' Draws one vertical line per side across rows 7 through 256: a left edge at
                    ' i_col and a right edge at j_col.
                    For rowI = 7 To 256
                        xlsheet2.Cells(rowI, i_col).borders(Excel.XlBordersIndex.xlEdgeLeft).LineStyle = Excel.XlLineStyle.xlContinuous
                        xlsheet2.Cells(rowI, j_col).borders(Excel.XlBordersIndex.xlEdgeRight).LineStyle = Excel.XlLineStyle.xlContinuous
                    Next
                Else
                    ' With E3 = 10, a left width of 300 gives i_col 61 - 30 = 31 and a right width
                    ' of 120 gives j_col 12 + 67 = 79.
                    i_col = Math.Max(61 - Math.Round(Side_RSA_left_widthTextBox.Text / xlsheet2.Range("E3").Value, 0), 3)
                    j_col = Math.Max(Math.Round(Side_RSA_right_widthTextBox.Text / xlsheet2.Range("E3").Value, 0) + 67, 3)

                    For rowI = 7 To 256
                        xlsheet2.Cells(rowI, i_col).borders(Excel.XlBordersIndex.xlEdgeLeft).LineStyle = Excel.XlLineStyle.xlContinuous
                        xlsheet2.Cells(rowI, j_col).borders(Excel.XlBordersIndex.xlEdgeRight).LineStyle = Excel.XlLineStyle.xlContinuous
                    Next
                End If

                ' Protection goes back on with no password once all drawing is done.
                xlsheet2.Protect(, True, True, True, , , , , , , , True)

                ASDATextBox.Visible = False

                xlApp.WindowState = Excel.XlWindowState.xlMaximized
                xlApp.Visible = True

                ' Brings the new workbook to the front of the Excel window just shown.
                xlBook.Activate()

            End If

            Dim strRWY As String
            Dim strRSA As String
            Dim myrstinput As ADODB.Recordset
            Dim mydbinput As ADODB.Connection
            Dim cmdinput As ADODB.Command

            ' This database part runs whether or not a workbook was created. A cancel still writes
            ' the box's current name and the widths.
            strRWY = ComboBox1.SelectedItem("RWY_ID")
            strRSA = RWYtoRSA(strRWY, "OR")

            mydbinput = New ADODB.Connection
            mydbinput.Provider = "Microsoft.Jet.OLEDB.4.0"
            mydbinput.Open(gdbmainname)

            ' Abre uma tabela de registos
            myrstinput = CreateObject("ADODB.Recordset")
            cmdinput = New ADODB.Command
            cmdinput.ActiveConnection = mydbinput
            cmdinput.CommandText = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID & " AND [RWY_ID] = ?"
            cmdinput.Parameters.Append(cmdinput.CreateParameter("RWY_ID", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, If(strRSA, "")))
            myrstinput.Open(cmdinput, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            If Not myrstinput.EOF Then
                ' confirmar se existe referencia e edita

                myrstinput.Fields.Item("RSA_file_veeroff").Value = RSA_file_veeroffTextBox.Text
                myrstinput.Update()
            Else
                ' Não encontrado

            End If

            ' The recordset is closed and reopened with the same command to fetch the row again
            ' before the width write.
            myrstinput.Close()

            myrstinput.Open(cmdinput, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            If Not myrstinput.EOF Then
                ' confirmar se existe referencia e edita

                If Side_RSA_right_widthTextBox.Text = "" Then
                    ' Same crosswise width mapping and 0-for-empty rule as in the runway list's
                    ' DropDown handler.
                    myrstinput.Fields.Item("Side_RSA_left_width").Value = 0
                Else
                    myrstinput.Fields.Item("Side_RSA_left_width").Value = Side_RSA_right_widthTextBox.Text
                End If

                If Side_RSA_left_widthTextBox.Text = "" Then
                    myrstinput.Fields.Item("Side_RSA_right_width").Value = 0
                Else
                    myrstinput.Fields.Item("Side_RSA_right_width").Value = Side_RSA_left_widthTextBox.Text
                End If

                myrstinput.Update()
            Else
                ' Não encontrado

            End If

            myrstinput.Close()

            mydbinput.Close()

        End If

    End Sub


    Private Sub cmdBrowseVO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseVO.Click

        Dim strRWY1 As String
        Dim strRWY2 As String
        Dim strRSA1 As String
        Dim strRSA2 As String
        Dim strinitialdir As String


        strRWY1 = ComboBox1.SelectedItem("RWY_ID")
        strRSA1 = RWYtoRSA(strRWY1, "OR")

        If Val(strRWY1) < Val(strRSA1) Then
            strRWY2 = strRWY1
            strRSA2 = strRSA1
        Else
            strRWY2 = strRSA1
            strRSA2 = strRWY1
        End If

        ' Pode inserir uma pasta inicial ('C:\')
        strinitialdir = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\"

        OpenFileDialog1.InitialDirectory = strinitialdir
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Title = "Select Excel File Containing RSA Drawing for Veer-Off - RWY " & strRWY2 & "-" & strRSA2

        ' The name is cleared beforehand, so a cancel leaves it empty and the copy step is
        ' skipped.
        OpenFileDialog1.ShowDialog()

        If OpenFileDialog1.FileName <> "" Then

            xlApp = CreateObject("Excel.Application")
            xlBook = xlApp.Workbooks.Open(OpenFileDialog1.FileName)

            Dim ini_file_name As Integer = InStrRev(OpenFileDialog1.FileName, IO.Path.DirectorySeparatorChar)
            Dim end_file_name As Integer = Len(OpenFileDialog1.FileName)

            On Error GoTo errorhandler2

            ' ConflictResolution 2 is passed along with the format. On success Excel quits right
            ' away, unlike the overrun and undershoot browse handlers, which leave it open.
            xlApp.ActiveWorkbook.SaveAs(Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\" & Microsoft.VisualBasic.Right(OpenFileDialog1.FileName, end_file_name - ini_file_name), FileFormat:=51, ConflictResolution:=2)

            ' The box is set only when SaveAs succeeds; on failure errorhandler2 quits Excel and
            ' the old name stays.
            RSA_file_veeroffTextBox.Text = Microsoft.VisualBasic.Right(OpenFileDialog1.FileName, end_file_name - ini_file_name)
            xlApp.Quit()

            GoTo line2
errorhandler2:
            Call xlApp.Quit()

line2:

        End If

        Dim strRWY As String
        Dim strRSA As String
        Dim myrstinput As ADODB.Recordset
        Dim mydbinput As ADODB.Connection
        Dim cmdinput As ADODB.Command

        ' As in cmdNewVO, the database write runs even when no file was chosen and stores whatever
        ' name the box holds.
        strRWY = ComboBox1.SelectedItem("RWY_ID")
        strRSA = RWYtoRSA(strRWY, "OR")

        mydbinput = New ADODB.Connection
        mydbinput.Provider = "Microsoft.Jet.OLEDB.4.0"
        mydbinput.Open(gdbmainname)

        ' Abre uma tabela de registos
        myrstinput = CreateObject("ADODB.Recordset")
        cmdinput = New ADODB.Command
        cmdinput.ActiveConnection = mydbinput
        cmdinput.CommandText = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " & gnumprojectID & " AND [RWY_ID] = ?"
        cmdinput.Parameters.Append(cmdinput.CreateParameter("RWY_ID", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, If(strRSA, "")))
        myrstinput.Open(cmdinput, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If Not myrstinput.EOF Then
            ' confirmar se existe referencia e edita

            myrstinput.Fields.Item("RSA_file_veeroff").Value = RSA_file_veeroffTextBox.Text
            myrstinput.Update()
        Else
            ' Não encontrado

        End If

        myrstinput.Close()

        mydbinput.Close()

    End Sub

    Private Sub cmdOpenVO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenVO.Click

        ' Only the bare name is stored, so the path comes from the project's RSA Drawings folder,
        ' where browse copied the file.
        If RSA_file_veeroffTextBox.Text <> "" Then

            Dim workbook_RSA As String = Application.StartupPath & "\My RSA Projects\" & gstrprojectfolder & "\RSA Drawings\" & RSA_file_veeroffTextBox.Text
            xlApp = CreateObject("Excel.Application")
            xlBook = xlApp.Workbooks.Open(workbook_RSA)

            xlApp.WindowState = Excel.XlWindowState.xlMaximized
            xlApp.Visible = True
        End If

    End Sub

End Class
