' Holds application-wide state that every form shares through public module fields. This covers
' candidate and exam identifiers, marking values, return URLs, session and CSRF tokens, Office
' interop application handles and UI flags. Forms read and change these fields directly, so a
' value one form sets is the value the next form sees; the success form, for example, raises
' currentSkillStep and resets clicked. The module also supplies an IsDBNull helper that treats
' database nulls and null-like text the same way.
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports WMPLib
Imports AxWMPLib
Imports Newtonsoft.Json
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports System.Security.Cryptography
Imports PracticalOES.ServiceLayer

Namespace PracticalOES
Module modDeclarations
    ''' <summary>
    ''' Shared logger that the forms' catch blocks write to before they rethrow the exception.
    ''' </summary>
    Public use_objLog As New ErrorLogger
    Public ceid As Long
    Public candCode As String
    Public languageID As String
    Public finalansStatus As Boolean = False
    Public clientURL As String
    Public itemID As Long
    Public candidateExamItemID As Long
    Public examEventID As Long
    Public oesAppUrl As String
    Public marksPerItem As Double
    Public negativeMarksPerItem As Double
    Public g_strLanguage As String
    Public g_strEnrolmentNo As String
    Public appCloseReason As String
    Public itemLanguageID As Long
    Public csFileName As String
    Public practicalType As String
    ''' <summary>
    ''' Goes up by one each time a success form loads for a step that is not the last.
    ''' </summary>
    Public currentSkillStep As Short
    Public strSubjectCategory As String
    Public elapsedTime As Integer
    Public r_parametrs, r_laggrID As String
    Public totalTime As Integer
    Public useDataset As DataSet
    Public excelRowRange As Short
    Public excelColRange As Short
    Public eraReturnUrl As String
    ''' <summary>
    ''' Set back to False every time a success form closes.
    ''' </summary>
    Public clicked As Boolean
    ''' <summary>
    ''' Must be assigned before a success form rises off the screen, because that form's Move
    ''' handler calls Show on it.
    ''' </summary>
    Public clickhere As use_ClickHere
    Public fullStatusReturnUrl As String
    Public interop_MSWord As Word.Application
    Public interop_MSExcel As Excel.Application
    Public interop_MSPowerPoint As PowerPoint.Application
    Public interop_MSOutlook As Outlook.Application
    Public DefaultWallPaper As String
    Public blReloadPracticalQuestion As Boolean
    Public intCountReloadPRQuestions As Integer
    Public candID As String
    Public sessionId As String
    Public csrfToken As String
    Public g_strLanguage_Multi As String
    Public isQCMode As Boolean = False
    Public destFilePath As String
    Public destFileName As String
    Public ePortfolioPath As String
    Public finalOutputImg As String
    Friend ReadOnly salt As String = "SALT_PLACEHOLDER"

    ''' <summary>
    ''' This function checks for DB Null value
    ''' </summary>
    ''' <param name="value">value</param>
    ''' <returns>Boolean</returns>
    ''' <remarks>Checks for DB Null value</remarks>
    Public Function IsDBNull(ByVal value As Object) As Boolean
        ' A DBNull, any casing of "null" and the empty string count as null, and so does Nothing,
        ' since VB compares Nothing equal to "". Padded text such as " null" does not.
        If Information.IsDBNull(value) OrElse LCase(value) = "null" Or LCase(value) = "" Then
            Return True
        Else
            Return False
        End If
    End Function

End Module
End Namespace
