Imports System.Data.OleDb

''' <summary>
''' The tables of the main database that the windows bind to. Columns are declared as
''' "Name:Type" (I Integer, D Double, S String, B Boolean, T Date); the first Count columns form
''' the key, and an Integer key marked "+" is numbered by the database.
''' </summary>
Partial Public Class ZENVIREL408_mainDataSet
    Inherits DataSet

    ''' <summary>
    ''' The schema is declared here instead of being read from the database, so every table has its
    ''' key before the first Fill.
    ''' </summary>
    Public Sub New()
        DataSetName = "ZENVIREL408_mainDataSet"
        ' Projects is keyed on its auto-numbered Project ID, which SaveAs leaves uncopied when
        ' duplicating a row.
        Tables.Add(MakeTable("Projects", 1, "Project ID:I+", "Project Name:S", "File Name:S", "Date File:T", "Airport Name:S", "Airport Code:S", "Airport Location:S"))
        Tables.Add(MakeTable("Project_Characteristics", 1, "Project ID:I", "Airport_Hub:B", "Airport_Commuter_Op:B", "Airport_SignificantTerrain:B", _
            "Airport_Elevation:D", "Apt_Annual_Volume:D", "Growth:D", "TLS:D", "Analyst:S"))
        ' Key count 2 makes (Project ID, RWY_ID) the key, so a runway ID can appear only once per
        ' project.
        Tables.Add(MakeTable("RWY_Characteristics", 2, "Project ID:I", "RWY_ID:S", "ASDA:D", "LDA:D", "DispThr:D", "Category:S", "RSA_file_overrun:S", _
            "RSA_file_undershoot:S", "RSA_file_veeroff:S", "Side_RSA_right_width:D", "Side_RSA_left_width:D", "CTRL_IncProb:B", "CTRL_TotProb:B", _
            "CTRL_TotProbRisk:B", "CTRL_Verify_Inputs:B"))
        ' Incident alone is the key, so each incident name has exactly one row of frequency
        ' parameters.
        Tables.Add(MakeTable("Frequency_Model_Parameters", 1, "Incident:S", "Adjusted_Constant:D", "User_Class_F:D", "User_Class_G:D", "User_Class_TC:D", _
            "Aircraft_Class_AB:D", "Aircraft_Class_D:D", "Aircraft_Class_DE:D", "Aircraft_Class_F:D", "Aircraft_Class_DEF:D", "Ceiling_Less_200:D", _
            "Ceiling_200_1000:D", "Ceiling_1000_2500:D", "Visibility:D", "Visibility_Less_2:D", "Visibility_2_4:D", "Visibility_4_8:D", "Fog:D", "Xwind:D", _
            "Xwind_5_12:D", "Xwind_2_5:D", "Xwind_More_12:D", "Gusts:D", "TailHeadWind:D", "TailHeadWind_2_5:D", "TailHeadWind_5_12:D", _
            "TailHeadWind_More_12:D", "Icing:D", "Slush:D", "Snow:D", "Frozen_Precipitation:D", "Rain:D", "Temperature:D", "Temperature_Less_5:D", _
            "Temperature_5_15:D", "Temperature_More_25:D", "Thunderstorm:D", "Turboprop:D", "ForeignDomestic:D", "HubNoHub:D", "Criticality_Factor:D", "Night:D"))
        ' INCIDENT_ID is the auto-numbered key; the FillBy queries sort by it.
        Tables.Add(MakeTable("Location_Probability_Model_Parameters", 1, "INCIDENT_ID:I+", "Incident:S", "Range(VO):S", "x_a_Raw:D", "x_b_Raw:D", _
            "y_a_Raw:D", "y_b_Raw:D", "x_adj_factor:D", "y_adj_factor:D", "x_max_dist:D", "y_max_dist:D"))
        Tables.Add(MakeTable("Aircraft", 1, "ICAO_Code:S", "IATA_Code:S", "MTOW:D", "Wingspan:D", "Type_code:S", "Commuter:B", "Landing_Dist:D", "Take_Off_Dist:D"))
    End Sub

    ''' <summary>
    ''' Builds a table from the column specs. For example, "Date File:T" splits into "Date File" and
    ''' "T", and the column is made as Integer and then switched to Date. "Project ID:I+" starts
    ''' with "I", matches no case and stays Integer; the "+" makes it auto-numbered. An unknown
    ''' letter also leaves Integer, and a spec without ":" throws at parts(1).
    ''' </summary>
    Private Shared Function MakeTable(ByVal name As String, ByVal keyCount As Integer, ByVal ParamArray columns() As String) As DataTable
        Dim table As New DataTable(name)
        For Each spec As String In columns
            Dim parts() As String = spec.Split(":"c)
            ' Integer is the default type; the Select Case below changes it, which is allowed
            ' because the table has no rows yet.
            Dim col As DataColumn = table.Columns.Add(parts(0), GetType(Integer))
            Select Case parts(1)(0)
                Case "D"c : col.DataType = GetType(Double)
                Case "S"c : col.DataType = GetType(String)
                Case "B"c : col.DataType = GetType(Boolean)
                Case "T"c : col.DataType = GetType(Date)
            End Select
            If parts(1).EndsWith("+") Then
                col.AutoIncrement = True
                ' Seed and step of -1 give new rows the IDs -1, -2 and so on, which cannot collide
                ' with positive numbers already loaded from the database.
                col.AutoIncrementSeed = -1
                col.AutoIncrementStep = -1
            End If
        Next
        ' The key is the first keyCount columns in declaration order. This is why each spec list
        ' begins with its key columns.
        table.PrimaryKey = table.Columns.Cast(Of DataColumn)().Take(keyCount).ToArray()
        Return table
    End Function

    Public ReadOnly Property Projects As DataTable
        Get
            Return Tables("Projects")
        End Get
    End Property

    Public ReadOnly Property Project_Characteristics As DataTable
        Get
            Return Tables("Project_Characteristics")
        End Get
    End Property

    Public ReadOnly Property RWY_Characteristics As DataTable
        Get
            Return Tables("RWY_Characteristics")
        End Get
    End Property

    Public ReadOnly Property Frequency_Model_Parameters As DataTable
        Get
            Return Tables("Frequency_Model_Parameters")
        End Get
    End Property

    Public ReadOnly Property Location_Probability_Model_Parameters As DataTable
        Get
            Return Tables("Location_Probability_Model_Parameters")
        End Get
    End Property

    Public ReadOnly Property Aircraft As DataTable
        Get
            Return Tables("Aircraft")
        End Get
    End Property

End Class

Namespace ZENVIREL408_mainDataSetTableAdapters

    ''' <summary>Reads and writes one table of the main database.</summary>
    Public MustInherit Class TableAdapter
        Inherits System.ComponentModel.Component

        ''' <summary>
        ''' With the default True, each Fill replaces the table's rows. With False, rows are added,
        ''' and rows whose primary key is already present are refreshed instead of duplicated.
        ''' </summary>
        Public Property ClearBeforeFill As Boolean = True
        Protected MustOverride ReadOnly Property TableName As String

        ''' <summary>
        ''' Each call builds a new connection and adapter. Fill and Update open a closed connection
        ''' themselves and close it again afterward.
        ''' </summary>
        Private Function Adapter(ByVal sql As String) As OleDbDataAdapter
            Return New OleDbDataAdapter(New OleDbCommand(sql, New OleDbConnection(GetConnectionStringMainDatabase())))
        End Function

        ''' <summary>
        ''' Returns the number of rows that Fill added or refreshed.
        ''' </summary>
        Protected Function FillWith(ByVal dataTable As DataTable, ByVal sql As String) As Integer
            If ClearBeforeFill Then dataTable.Clear()
            Return Adapter(sql).Fill(dataTable)
        End Function

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Return FillWith(dataTable, "SELECT * FROM [" & TableName & "]")
        End Function

        Public Function Update(ByVal dataTable As DataTable) As Integer
            Return Adapter("SELECT * FROM [" & TableName & "]").Update(dataTable)
        End Function

        ''' <summary>
        ''' The table is looked up by TableName, so only this adapter's own table in the data set is
        ''' written.
        ''' </summary>
        Public Function Update(ByVal dataSet As ZENVIREL408_mainDataSet) As Integer
            Return Update(dataSet.Tables(TableName))
        End Function
    End Class

    Public Class ProjectsTableAdapter
        Inherits TableAdapter
        ''' <summary>
        ''' TableName is placed inside brackets in the generated SQL, which allows names containing
        ''' underscores or spaces.
        ''' </summary>
        Protected Overrides ReadOnly Property TableName As String = "Projects"
    End Class

    Public Class Project_CharacteristicsTableAdapter
        Inherits TableAdapter
        Protected Overrides ReadOnly Property TableName As String = "Project_Characteristics"
    End Class

    Public Class RWY_CharacteristicsTableAdapter
        Inherits TableAdapter
        Protected Overrides ReadOnly Property TableName As String = "RWY_Characteristics"
    End Class

    Public Class Frequency_Model_ParametersTableAdapter
        Inherits TableAdapter
        Protected Overrides ReadOnly Property TableName As String = "Frequency_Model_Parameters"
    End Class

    Public Class AircraftTableAdapter
        Inherits TableAdapter
        Protected Overrides ReadOnly Property TableName As String = "Aircraft"
    End Class

    Public Class Location_Probability_Model_ParametersTableAdapter
        Inherits TableAdapter
        Protected Overrides ReadOnly Property TableName As String = "Location_Probability_Model_Parameters"

        ''' <summary>The rows of the overrun, undershoot and other incidents, by INCIDENT_ID.</summary>
        Public Function FillBy1(ByVal dataTable As DataTable) As Integer
            ' Rows whose Incident is NULL satisfy neither "<> 'VO'" nor "= 'VO'", so neither
            ' FillBy1 nor FillBy2 returns them.
            Return FillWith(dataTable, "SELECT * FROM [Location_Probability_Model_Parameters] WHERE [Incident] <> 'VO' ORDER BY INCIDENT_ID")
        End Function

        ''' <summary>The veer-off ("VO") rows, by INCIDENT_ID.</summary>
        Public Function FillBy2(ByVal dataTable As DataTable) As Integer
            Return FillWith(dataTable, "SELECT * FROM [Location_Probability_Model_Parameters] WHERE [Incident] = 'VO' ORDER BY INCIDENT_ID")
        End Function
    End Class

End Namespace
