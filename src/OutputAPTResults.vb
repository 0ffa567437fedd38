' A Windows form that produces airport summaries in normal or risk mode, and opens a saved Excel
' workbook from the current project folder. Both summary buttons send a mode string to the shared
' OutputAirportNew routine. The open button shows a file dialog and launches a visible Excel
' instance on the chosen file.
Imports System
Imports System.IO
Imports ADODB.Recordset
Imports ADODB
Imports Excel = Microsoft.Office.Interop.Excel
Public Class OutputAPTResults

    Private Sub OutputResults_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub cmdDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDone.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' This handler and the risk handler differ only in the mode string they pass.
    ''' </summary>
    Private Sub cmdAirportSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAirportSummary.Click
        OutputAirportNew("Normal")
    End Sub

    Private Sub cmdAirportSummaryRisk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAirportSummaryRisk.Click
        OutputAirportNew("Risk")
    End Sub

    Private Sub cmdOpenAirportSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenAirportSummary.Click

        ' The path is built from the startup folder and the global project folder name, so the
        ' dialog starts inside the current project.
        Dim strpath As String = Application.StartupPath + "\My RSA Projects\" + gstrprojectfolder + "\"
        OpenFileDialog1.InitialDirectory = strpath
        ' Clearing the name first lets the empty-name check below treat a cancelled dialog as no
        ' selection.
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Title = "Select Histogram Excel File"
        OpenFileDialog1.ShowDialog()
        If OpenFileDialog1.FileName <> "" Then
            Dim objXLApp As Excel.Application
            Dim objXLWorkbook As Excel.Workbook

            'Initialize Excel
            objXLApp = CreateObject("Excel.Application")

            ' Excel is left open and visible for the user, so this form never closes the workbook
            ' or the application.
            objXLWorkbook = objXLApp.Workbooks.Open(OpenFileDialog1.FileName)
            objXLApp.WindowState = Excel.XlWindowState.xlMaximized
            objXLApp.Visible = True
        End If

    End Sub
End Class
