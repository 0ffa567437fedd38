''' <summary>
''' Holds the state that the windows share: the loaded project's ID, folder, database path and
''' airport name, which ProjectList.LoadProject sets, plus run flags and selections. An empty
''' gdbproject means no project is loaded, and SaveAs checks for this. Visual Basic upper bounds are
''' inclusive, so Deltarisk holds 5 by 7 values and OffsetCol holds 7.
''' </summary>
Module GlobalVariables
    Public Disclaimer_Accepted As Boolean = False
    Public gbolAllRSAOutput As Boolean = False
    Public gbolAllRSATotProb As Boolean = False
    Public gbolAllRWYIncProb As Boolean = False
    Public gbolICAO As Boolean = False
    Public gbolMissingData As Boolean = False
    Public gbolNewProject As Boolean = False
    Public gbolRerun As Boolean = False
    Public gbolVerification As Boolean = False
    Public gbolVerifyInput As Boolean = False

    Public gdblLDVOFixedRate As Double = 0
    Public gdblTOVOFixedRate As Double = 0

    Public gnumbMissingNOD As Integer
    Public gnumprojectID As Integer

    Public gdbmainname As String
    Public gdbproject As String = ""
    Public gstrRSACalcTotProb As String
    Public gstrRSAHistogram As String
    Public gstrRWYCalcIncProb As String
    Public gstrairportname As String
    Public gstrprojectfolder As String

    Public Deltarisk(4, 6) As Double
    Public OffsetCol(6) As Integer
End Module
