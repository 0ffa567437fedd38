' Reads one project's per-category result values into small arrays, choosing between plain and
' risk-adjusted columns. It opens the main and project Jet databases and checks that the current
' project exists in RWY_Characteristics. If the project is missing, it stops with a message.
' Otherwise each category's values go into rows 1 to 5 of five parallel arrays, with the total in
' row 6, all in column j.
Imports Microsoft.Office.Interop
Module General
    

    Public Sub Lixo(ByVal Type As String)

        ' Elements 1 to 5 hold the five category codes in the same order as rows 1 to 5 of the
        ' value arrays, and element 0 stays empty.
        Dim Pwys(5) As String
        Dim dbmain, dbProject As ADODB.Connection
        Dim objExcel As Excel.Application
        ' Each of x, y, te, ie and nod is indexed (row, column). Rows 1–6 follow the category
        ' order plus total, so index 0 in both dimensions is never written here.
        Dim x(6, 2) As Double
        Dim i, j As Integer
        Dim ADOProject, ADOProb, ADOCiap, ADOACLNO, ADOTLS, ADONODratio As ADODB.Recordset
        Dim strSQL As String
        Dim y(6, 2) As String
        Dim te(6, 2) As Single
        Dim ie(6, 2) As String
        Dim nod(6, 2) As Long


        dbmain = New ADODB.Connection
        dbmain.Provider = "Microsoft.Jet.OLEDB.4.0"
        ' The connection strings come from the globals gdbmainname and gdbproject, which must be
        ' set before this routine is called.
        dbmain.Open(gdbmainname)

        dbProject = New ADODB.Connection
        dbProject.Provider = "Microsoft.Jet.OLEDB.4.0"
        dbProject.Open(gdbproject)

        ADOProject = CreateObject("ADODB.Recordset")
        ADOCiap = CreateObject("ADODB.Recordset")
        ADOTLS = CreateObject("ADODB.Recordset")
        ADOProb = CreateObject("ADODB.Recordset")

        objExcel = CreateObject("Excel.Application")
        Pwys(1) = "LDOR" : Pwys(2) = "TOOR" : Pwys(3) = "LDUS" : Pwys(4) = "LDVO" : Pwys(5) = "TOVO"

        ' The project ID is concatenated without quotes, so the comparison works only when
        ' [Project ID] is numeric.
        strSQL = "SELECT * FROM [RWY_Characteristics] WHERE [Project ID] = " + CStr(gnumprojectID)
        ADOProject.Open(strSQL, dbmain)
        ' On an empty result the routine returns before any value field is read, so the arrays
        ' keep their default values.
        If ADOProject.EOF Then
            MessageBox.Show("Project has not been defined.", "Please load project first.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ADOProject.Close()
            Exit Sub
        Else
            ADOProject.MoveFirst()
        End If

        'For each runway ACLNo find the probability
        'use the ACLNo to find the specified prob column in the results db to get CIAP
        i = 0
        ' Only column 1 is filled here, and j is advanced after the reads.
        j = 1

        ' The comparison is exact and case-sensitive under the default binary compare. "Normal"
        ' selects the plain columns, and any other text, including "normal", selects the _risk
        ' columns.
        If Type = "Normal" Then
            ' Each Value is converted implicitly to its array's type (Double, String, Single or
            ' Long). A database Null cannot convert to the numeric types, so it makes the
            ' assignment throw.
            x(1, j) = ADOProb.Fields("LDOR_prob").Value
            x(2, j) = ADOProb.Fields("TOOR_prob").Value
            x(3, j) = ADOProb.Fields("LDUS_prob").Value
            x(4, j) = ADOProb.Fields("LDVO_prob").Value
            x(5, j) = ADOProb.Fields("TOVO_prob").Value
            x(6, j) = ADOProb.Fields("Total_prob").Value

            y(1, j) = ADOProb.Fields("LDOR_CIAP").Value
            y(2, j) = ADOProb.Fields("TOOR_CIAP").Value
            y(3, j) = ADOProb.Fields("LDUS_CIAP").Value
            y(4, j) = ADOProb.Fields("LDVO_CIAP").Value
            y(5, j) = ADOProb.Fields("TOVO_CIAP").Value
            y(6, j) = ADOProb.Fields("Total_CIAP").Value

            te(1, j) = ADOProb.Fields("LDOR_OATLS").Value
            te(2, j) = ADOProb.Fields("TOOR_OATLS").Value
            te(3, j) = ADOProb.Fields("LDUS_OATLS").Value
            te(4, j) = ADOProb.Fields("LDVO_OATLS").Value
            te(5, j) = ADOProb.Fields("TOVO_OATLS").Value
            te(6, j) = ADOProb.Fields("Total_OATLS").Value

            ie(1, j) = ADOProb.Fields("LDOR_CITLS").Value
            ie(2, j) = ADOProb.Fields("TOOR_CITLS").Value
            ie(3, j) = ADOProb.Fields("LDUS_CITLS").Value
            ie(4, j) = ADOProb.Fields("LDVO_CITLS").Value
            ie(5, j) = ADOProb.Fields("TOVO_CITLS").Value
            ie(6, j) = ADOProb.Fields("Total_CITLS").Value

            nod(1, j) = ADOProb.Fields("LDOR_NOD").Value
            nod(2, j) = ADOProb.Fields("TOOR_NOD").Value
            nod(3, j) = ADOProb.Fields("LDUS_NOD").Value
            nod(4, j) = ADOProb.Fields("LDVO_NOD").Value
            nod(5, j) = ADOProb.Fields("TOVO_NOD").Value
            nod(6, j) = ADOProb.Fields("Total_NOD").Value
        Else
            x(1, j) = ADOProb.Fields("LDOR_prob_risk").Value
            x(2, j) = ADOProb.Fields("TOOR_prob_risk").Value
            x(3, j) = ADOProb.Fields("LDUS_prob_risk").Value
            x(4, j) = ADOProb.Fields("LDVO_prob_risk").Value
            x(5, j) = ADOProb.Fields("TOVO_prob_risk").Value
            x(6, j) = ADOProb.Fields("Total_prob_risk").Value

            y(1, j) = ADOProb.Fields("LDOR_CIAP_risk").Value
            y(2, j) = ADOProb.Fields("TOOR_CIAP_risk").Value
            y(3, j) = ADOProb.Fields("LDUS_CIAP_risk").Value
            y(4, j) = ADOProb.Fields("LDVO_CIAP_risk").Value
            y(5, j) = ADOProb.Fields("TOVO_CIAP_risk").Value
            y(6, j) = ADOProb.Fields("Total_CIAP_risk").Value

            te(1, j) = ADOProb.Fields("LDOR_OATLS_risk").Value
            te(2, j) = ADOProb.Fields("TOOR_OATLS_risk").Value
            te(3, j) = ADOProb.Fields("LDUS_OATLS_risk").Value
            te(4, j) = ADOProb.Fields("LDVO_OATLS_risk").Value
            te(5, j) = ADOProb.Fields("TOVO_OATLS_risk").Value
            te(6, j) = ADOProb.Fields("Total_OATLS_risk").Value

            ie(1, j) = ADOProb.Fields("LDOR_CITLS_risk").Value
            ie(2, j) = ADOProb.Fields("TOOR_CITLS_risk").Value
            ie(3, j) = ADOProb.Fields("LDUS_CITLS_risk").Value
            ie(4, j) = ADOProb.Fields("LDVO_CITLS_risk").Value
            ie(5, j) = ADOProb.Fields("TOVO_CITLS_risk").Value
            ie(6, j) = ADOProb.Fields("Total_CITLS_risk").Value

            ' The NOD columns have no _risk variant, so both branches fill nod from the same
            ' fields.
            nod(1, j) = ADOProb.Fields("LDOR_NOD").Value
            nod(2, j) = ADOProb.Fields("TOOR_NOD").Value
            nod(3, j) = ADOProb.Fields("LDUS_NOD").Value
            nod(4, j) = ADOProb.Fields("LDVO_NOD").Value
            nod(5, j) = ADOProb.Fields("TOVO_NOD").Value
            nod(6, j) = ADOProb.Fields("Total_NOD").Value
        End If

        ADOProb.Close()
        ' Moving j to 2 points at the second column, the only other column the arrays' bounds
        ' allow.
        j = j + 1

    End Sub

End Module
