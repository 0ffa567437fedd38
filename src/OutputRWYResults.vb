Imports System.Data.OleDb
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' Creates the runway output for all runways or one, and opens an existing one. The sibling of
''' OutputAPTResults.
''' </summary>
Public Class OutputRWYResults

    Private Sub OutputRWYResults_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Binds the current project's runways to the combo. The OleDb "?" placeholder is matched
        ' by position, so the parameter name is only a label.
        Dim connection As New OleDbConnection(GetConnectionStringMainDatabase())
        Dim cmd As New OleDbCommand("SELECT * FROM RWY_Characteristics WHERE [Project ID] = ?", connection)
        cmd.Parameters.AddWithValue("Project ID", gnumprojectID)
        connection.Open()
        Dim DA As New OleDbDataAdapter(cmd)
        Dim DS As New DataSet()
        DA.Fill(DS, "RWY_Characteristics")
        ComboBox1.DataSource = (DS.Tables("RWY_Characteristics").DefaultView)
        ComboBox1.ValueMember = "RWY_ID"
        ComboBox1.DisplayMember = "RWY_ID"
        ' Checking RadioButton1 after binding makes all runways the default. When this changes the
        ' check state, its CheckedChanged handler disables the combo and sets the global flag.
        RadioButton1.Checked = True
        connection.Close()
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        Label2.Enabled = Not RadioButton1.Checked
        ComboBox1.Enabled = Not RadioButton1.Checked
        ' The all-or-one choice stays in a global next to gstrRSAHistogram instead of being passed
        ' to OutputHistogramNew.
        gbolAllRSAOutput = RadioButton1.Checked
    End Sub

    Private Sub ComboBox1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedValueChanged
        ' SelectedItem is a DataRowView of the bound DefaultView, so indexing it by column name
        ' gives the runway ID. The Nothing check skips moments with no selection, such as while
        ' the binding is being set up.
        If ComboBox1.SelectedItem IsNot Nothing Then gstrRSAHistogram = ComboBox1.SelectedItem("RWY_ID")
    End Sub

    Private Sub cmdRWYOutputRisk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRWYOutputRisk.Click
        OutputHistogramNew("Risk")
    End Sub

    Private Sub cmdRWYOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRWYOutput.Click
        ' This button is hidden in the designer, as in OutputAPTResults.
        OutputHistogramNew("Normal")
    End Sub

    Private Sub cmdOpenRWYOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenRWYOutput.Click
        OpenFileDialog1.InitialDirectory = Application.StartupPath + "\My RSA Projects\" + gstrprojectfolder + "\"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Title = "Select Histogram Excel File"
        OpenFileDialog1.ShowDialog()
        ' FileName was cleared before the dialog opened, so Cancel leaves it empty and nothing is
        ' opened.
        If OpenFileDialog1.FileName <> "" Then
            ' A late-bound Excel instance is made visible and left open for the user. This window
            ' never closes it.
            Dim objXLApp As Excel.Application = CreateObject("Excel.Application")
            objXLApp.Workbooks.Open(OpenFileDialog1.FileName)
            objXLApp.WindowState = Excel.XlWindowState.xlMaximized
            objXLApp.Visible = True
        End If
    End Sub

    Private Sub cmdDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDone.Click
        Me.Close()
    End Sub

End Class
