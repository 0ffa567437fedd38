''' <summary>
''' Edits one project's airport characteristics and its runways, both held in one typed DataSet and
''' read and written through two table adapters. On load the form fills both tables, creates and
''' saves a default project row when gbolNewProject is set, then filters both binding sources to
''' gnumprojectID. Runway editing runs as two modes: Add or Update unlocks the runway fields and
''' disables the other buttons, and Save either cancels, rejects the input, or writes the row and
''' locks the fields again. Most text and check boxes push pending project changes through the
''' project adapter on every change. Done and RSA layout go through the save buttons with
''' PerformClick before closing the form or opening the layout dialog.
''' </summary>
Public Class AirportData

    ' Mono does not write bound text to the data source on Validate; this does.
    Friend Shadows Function Validate() As Boolean
        ' Shadows hides Form.Validate, so every Me.Validate call in this class reaches this
        ' version instead of the base one.
        Return ValidateBindings(Me)
    End Function

    Private Sub Project_CharacteristicsBindingNavigatorSaveItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Project_CharacteristicsBindingNavigatorSaveItem.Click
        ' Edits are committed and both tables written before the refill, because Fill reloads rows
        ' from the database and a refill first would lose unsaved edits.
        Me.Validate()
        Me.Project_CharacteristicsBindingSource.EndEdit()
        Me.Project_CharacteristicsTableAdapter.Update(Me.ZENVIREL408_mainDataSet.Project_Characteristics)
        Me.RWY_CharacteristicsBindingSource.EndEdit()
        Me.RWY_CharacteristicsTableAdapter.Update(Me.ZENVIREL408_mainDataSet.RWY_Characteristics)

        'For table Project_Characteristics and related table(s)
        Me.Project_CharacteristicsTableAdapter.Fill(Me.ZENVIREL408_mainDataSet.Project_Characteristics)
        Me.RWY_CharacteristicsTableAdapter.Fill(Me.ZENVIREL408_mainDataSet.RWY_Characteristics)
        ' The filter is rebuilt after the refill from the global project ID, so a project ID of 7
        ' gives "[Project ID] = 7" and only that project's rows are shown.
        Me.Project_CharacteristicsBindingSource.Filter = "[Project ID] = " & Convert.ToString(gnumprojectID)
        Me.RWY_CharacteristicsBindingSource.Filter = "[Project ID] = " & Convert.ToString(gnumprojectID)
    End Sub

    Private Sub AirportData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConvertBindingsAsNet(Me)
        'For table Project_Characteristics and related table(s)
        Project_CharacteristicsTableAdapter.Fill(Me.ZENVIREL408_mainDataSet.Project_Characteristics)
        RWY_CharacteristicsTableAdapter.Fill(Me.ZENVIREL408_mainDataSet.RWY_Characteristics)

        ' A new project gets exactly one characteristics row, which is saved at once so later
        ' updates and the runway filter have a stored row to refer to.
        If gbolNewProject = True Then
            Project_CharacteristicsBindingSource.AddNew()
            ' Mono stays on the current row after AddNew; .NET moves to the new one.
            Project_CharacteristicsBindingSource.Position = Project_CharacteristicsBindingSource.Count - 1
            ' The ID and the defaults (growth 2.5, TLS 0.000001) go into the text boxes, and the
            ' Validate below carries them into the bound row before EndEdit.
            Project_IDTextBox.Text = gnumprojectID
            GrowthTextBox.Text = 2.5
            TLSTextBox.Text = 0.000001
            Me.Validate()
            Me.Project_CharacteristicsBindingSource.EndEdit()
            Me.Project_CharacteristicsTableAdapter.Update(Me.ZENVIREL408_mainDataSet.Project_Characteristics)
            Me.Project_CharacteristicsTableAdapter.Fill(Me.ZENVIREL408_mainDataSet.Project_Characteristics)
            ' Clearing the flag keeps a later load of this form from adding a second row for the
            ' same project.
            gbolNewProject = False
        Else
        End If
        ' The filters are set after the fills and the new-row step, so both lists show only the
        ' current project's rows.
        Project_CharacteristicsBindingSource.Filter = "[Project ID] = " & Convert.ToString(gnumprojectID)
        RWY_CharacteristicsBindingSource.Filter = "[Project ID] = " & Convert.ToString(gnumprojectID)

        ToolTip1.SetToolTip(Airport_HubCheckBox, "Select this box if the airport is a hub")
        ToolTip1.SetToolTip(Airport_Commuter_OpCheckBox, "Select this box if airport uses its own definition of commuter operations")
        ToolTip1.SetToolTip(CategoryTextBox, "Select Landing Category for Operations (VISUAL, CAT I, CAT II, CAT III)")

    End Sub

    ''' <summary>
    ''' The runway filter follows whatever ID the box holds, so text "12" gives "[Project ID] = 12".
    ''' </summary>
    Private Sub Project_IDTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Project_IDTextBox.TextChanged
        'For table Project_Characteristics and related table(s)
        ' Val keeps the filter whole while the box is blank, as for a new project row.
        RWY_CharacteristicsBindingSource.Filter = "[Project ID] = " & Val(Me.Project_IDTextBox.Text)
        Me.Project_CharacteristicsTableAdapter.Update(Me.ZENVIREL408_mainDataSet)
    End Sub

    ''' <summary>
    ''' Each change is written through the project adapter at once, so the project row is saved
    ''' without waiting for Done.
    ''' </summary>
    Private Sub Airport_HubCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Airport_HubCheckBox.CheckedChanged
        Project_CharacteristicsTableAdapter.Update(Me.ZENVIREL408_mainDataSet)
    End Sub

    Private Sub Airport_Commuter_OpCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Airport_Commuter_OpCheckBox.CheckedChanged
        Project_CharacteristicsTableAdapter.Update(Me.ZENVIREL408_mainDataSet)
    End Sub

    Private Sub Airport_SignificantTerrainCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Project_CharacteristicsTableAdapter.Update(Me.ZENVIREL408_mainDataSet)
    End Sub

    Private Sub Airport_ElevationTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Airport_ElevationTextBox.TextChanged
        Project_CharacteristicsTableAdapter.Update(Me.ZENVIREL408_mainDataSet)
    End Sub

    Private Sub BindingNavigatorMoveNextItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorMoveNextItem.Click

    End Sub

    Private Sub BindingNavigatorMovePreviousItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorMovePreviousItem.Click

    End Sub

    Private Sub cmdSaveRWY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveRWY.Click
        ' Validate runs first so the typed RWY ID, ASDA and threshold are in the row before they
        ' are checked.
        Me.Validate()
        ' An empty RWY ID works as a cancel. The fields lock and the other buttons come back, the
        ' added or edited row is dropped, and nothing is written to the database.
        If RWY_IDTextBox.Text = "" Then
            RWY_CharacteristicsBindingSource.CancelEdit()
            RWY_IDTextBox.Enabled = False
            ASDATextBox.Enabled = False
            LDATextBox.Enabled = False
            CategoryTextBox.Enabled = False
            cmdSaveRWY.Enabled = False
            DispThrTextBox.Enabled = False
            cmdDeleteRWY.Enabled = True
            cmdAddRWY.Enabled = True
            cmdUpdateRWY.Enabled = True
            cmdRSALayout.Enabled = True
            cmdDone.Enabled = True
            Exit Sub
        End If
        ' A blank displaced threshold counts as 0, so the LDA comes out equal to the ASDA.
        If DispThrTextBox.Text = "" Then
            DispThrTextBox.Text = 0
        End If

        ' Or evaluates both sides, and either non-number stops the save with the row still in edit
        ' and the fields still unlocked.
        If Not IsNumeric(ASDATextBox.Text) Or Not IsNumeric(DispThrTextBox.Text) Then
            MessageBox.Show("ASDA and displaced threshold must be numbers.", "Database requirement", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ASDATextBox.Focus()
            Exit Sub
        End If
        ' The strings are converted to numbers for the subtraction, so ASDA 3000 with threshold
        ' 200 gives an LDA of 2800, which is written back as text.
        LDATextBox.Text = ASDATextBox.Text - DispThrTextBox.Text

        ' The length check comes after the LDA step, and it clears the ID, so pressing Save again
        ' without typing one cancels the edit.
        If RWY_IDTextBox.Text.Length < 2 Then
            MessageBox.Show("RWY ID must have at least 2 digits.", "Database requirement", MessageBoxButtons.OK, MessageBoxIcon.Error)
            RWY_IDTextBox.Text = Nothing
            RWY_IDTextBox.Focus()
            Exit Sub
        End If

        ' Writes the computed LDA, which Mono's EndEdit does not.
        Me.Validate()
        Me.RWY_CharacteristicsBindingSource.EndEdit()
        Me.RWY_CharacteristicsTableAdapter.Update(Me.ZENVIREL408_mainDataSet.RWY_Characteristics)
        ' The refill reloads the saved runways from the database after the write.
        Me.RWY_CharacteristicsTableAdapter.Fill(Me.ZENVIREL408_mainDataSet.RWY_Characteristics)

        ' Once the row is saved, the fields lock again and the other buttons come back, ending add
        ' or update mode.
        RWY_IDTextBox.Enabled = False
        ASDATextBox.Enabled = False
        LDATextBox.Enabled = False
        CategoryTextBox.Enabled = False
        cmdSaveRWY.Enabled = False
        DispThrTextBox.Enabled = False

        cmdDeleteRWY.Enabled = True
        cmdAddRWY.Enabled = True
        cmdUpdateRWY.Enabled = True
        cmdRSALayout.Enabled = True
        cmdDone.Enabled = True


    End Sub

    ''' <summary>
    ''' Add mode unlocks the editable runway fields and disables every other button, so Save is the
    ''' only way out; the LDA field stays locked because Save computes it.
    ''' </summary>
    Private Sub cmdAddRWY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddRWY.Click
        RWY_IDTextBox.Enabled = True
        ASDATextBox.Enabled = True
        DispThrTextBox.Enabled = True
        CategoryTextBox.Enabled = True
        cmdSaveRWY.Enabled = True

        cmdDeleteRWY.Enabled = False
        cmdAddRWY.Enabled = False
        cmdUpdateRWY.Enabled = False
        cmdRSALayout.Enabled = False
        cmdDone.Enabled = False

        RWY_CharacteristicsBindingSource.AddNew()
        ' Mono stays on the current row after AddNew; .NET moves to the new one.
        RWY_CharacteristicsBindingSource.Position = RWY_CharacteristicsBindingSource.Count - 1

        ' Setting the hidden project ID box ties the new runway row to the current project.
        Project_IDTextBox1.Text = gnumprojectID
        RWY_IDTextBox.Text = Nothing
        ASDATextBox.Text = Nothing
        LDATextBox.Text = Nothing
        CategoryTextBox.Text = Nothing
        RWY_IDTextBox.Focus()
    End Sub

    Private Sub cmdDeleteRWY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteRWY.Click
        Dim Confirm As Windows.Forms.DialogResult
        Confirm = MessageBox.Show("Runway " & RWY_IDTextBox.Text & " will be permanently deleted from the project database. Continue?", "Database change", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
        ' And evaluates both sides; the count test means RemoveCurrent is only called when there
        ' is a current row to remove.
        If Confirm = Windows.Forms.DialogResult.Yes And RWY_CharacteristicsBindingSource.Count > 0 Then
            RWY_CharacteristicsBindingSource.RemoveCurrent()
            RWY_CharacteristicsBindingSource.EndEdit()
            ' The removed row is written to the database at once and the table is reloaded, so
            ' there is no undo.
            RWY_CharacteristicsTableAdapter.Update(ZENVIREL408_mainDataSet.RWY_Characteristics)
            RWY_CharacteristicsTableAdapter.Fill(ZENVIREL408_mainDataSet.RWY_Characteristics)
        Else
        End If
    End Sub

    Private Sub cmdRSALayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRSALayout.Click
        ' The runway Save button is clicked through code, then RSALayout opens modally with this
        ' form as owner.
        Call cmdSaveRWY.PerformClick()
        Dim frm As New RSALayout
        frm.ShowDialog(Me)
    End Sub

    Private Sub cmdDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDone.Click
        ' Both tables are written through the navigator save handler before the form closes.
        Call Project_CharacteristicsBindingNavigatorSaveItem.PerformClick()
        Me.Close()
    End Sub

    ''' <summary>
    ''' TLS edits are pushed at once, as for the other project fields.
    ''' </summary>
    Private Sub TLSTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TLSTextBox.TextChanged
        Project_CharacteristicsTableAdapter.Update(Me.ZENVIREL408_mainDataSet)
    End Sub

    Private Sub GrowthTextBox_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrowthTextBox.TextChanged
        Project_CharacteristicsTableAdapter.Update(Me.ZENVIREL408_mainDataSet)
    End Sub

    Private Sub Apt_Annual_VolumeTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Apt_Annual_VolumeTextBox.TextChanged
        Project_CharacteristicsTableAdapter.Update(Me.ZENVIREL408_mainDataSet)
    End Sub

    Private Sub CategoryTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CategoryTextBox.TextChanged
        Project_CharacteristicsTableAdapter.Update(Me.ZENVIREL408_mainDataSet)
    End Sub

    ''' <summary>
    ''' This also fires when Save sets the LDA in code, so the computed value triggers an update
    ''' too.
    ''' </summary>
    Private Sub LDATextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LDATextBox.TextChanged
        Project_CharacteristicsTableAdapter.Update(Me.ZENVIREL408_mainDataSet)
    End Sub

    Private Sub ASDATextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ASDATextBox.TextChanged
        Project_CharacteristicsTableAdapter.Update(Me.ZENVIREL408_mainDataSet)
    End Sub

    ''' <summary>
    ''' Each keystroke in the runway ID sends an update through the project adapter, not the runway
    ''' adapter.
    ''' </summary>
    Private Sub RWY_IDTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RWY_IDTextBox.TextChanged
        Project_CharacteristicsTableAdapter.Update(Me.ZENVIREL408_mainDataSet)
    End Sub

    Private Sub FillByToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Threshold edits are pushed at once, as for the other fields.
    ''' </summary>
    Private Sub DispThrTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DispThrTextBox.TextChanged
        Project_CharacteristicsTableAdapter.Update(Me.ZENVIREL408_mainDataSet)
    End Sub

    ''' <summary>
    ''' Update mode unlocks the same fields as Add but creates no row, so Save edits the current
    ''' runway, and Save with a blank ID drops those edits.
    ''' </summary>
    Private Sub cmdUpdateRWY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdateRWY.Click
        RWY_IDTextBox.Enabled = True
        ASDATextBox.Enabled = True
        DispThrTextBox.Enabled = True
        CategoryTextBox.Enabled = True
        cmdSaveRWY.Enabled = True

        cmdDeleteRWY.Enabled = False
        cmdAddRWY.Enabled = False
        cmdRSALayout.Enabled = False
        cmdUpdateRWY.Enabled = False
        cmdDone.Enabled = False
    End Sub
End Class
