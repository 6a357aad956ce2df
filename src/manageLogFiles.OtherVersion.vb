Imports System.Xml.Serialization

Public Class manageLogFiles

    '// module level constants and variables


    Private logStore As SerializableLogFileCollection     '// hole the last loaded selection, or it will be the loaded selection
    ''' <summary>
    ''' Starts as Nothing, so the list must be created before any file objects are added.
    ''' </summary>
    Private selectedFileNames As Collections.Generic.List(Of clsLogFileObject)

    Private aFileToWorkWith As String


    Private loadedLogSelectionName As String

    ''' <summary>
    ''' These paths are Nothing until assigned, so check them before use.
    ''' </summary>
    Private fullFileName As String
    Private fileToLoad As String
    Private configFile As String


    Private Sub btnSNTPID_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSNTPID.Click

    End Sub
End Class
