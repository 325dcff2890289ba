Imports System.Environment
Imports Folders_V1.cDebug

' Returns the filename and path to store solution on a userbasis rather than on the machine per se
' Must be called during the ApplicationStartup-event since the managed environment is inaccessible from a VSTO-Addin until then

Class cDataPath
    ''' <summary>
    ''' Guards only the error logging in getDataPath.
    ''' </summary>
    Public Shared Debug As Boolean = True

    Private Shared mUserPath As String = String.Empty
    Private Shared mDataPath As String = String.Empty

    ''' <summary>
    ''' Recomputed on every access, creating the folder if it is missing. CreateDirectory also
    ''' creates any missing parent folders. Returns Nothing when either step fails.
    ''' </summary>
    Public Shared ReadOnly Property getDataPath() As String
        Get
            ' Code based on code from  snippet code @
            ' http://code.msdn.microsoft.com/office/How-to-save-and-load-a-DateT-98b56253
            Try
                mUserPath = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
                mDataPath = IO.Path.Combine(mUserPath, My.Resources.General.StringIOFolder)

                If Not System.IO.Directory.Exists(mDataPath) Then System.IO.Directory.CreateDirectory(mDataPath)

            Catch ex As Exception
                If Debug Then
                    cDebug.Debug("cDataPath.getDataPath: " & _
                             "ERROR: " & Err.Number & " " & Err.Description)
                End If
                Return Nothing
            End Try
            Return mDataPath
        End Get
    End Property

    'Returns UserDataPath + File-/pathname
    Public Shared Function getFullDataPath(ByRef filename As String) As String
        ' When getDataPath returns Nothing, Path.Combine throws ArgumentNullException here.
        Return IO.Path.Combine(getDataPath, filename)
    End Function

End Class
