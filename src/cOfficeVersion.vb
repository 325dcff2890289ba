''' <summary>
''' Handles Version specific tasks such as the current version number, the exact version name (2010, 2016, 2016 Pro while having the same version number..) and all version specific user interface issues
''' </summary>
''' <remarks></remarks>
Partial Public Class cOfficeVersion

    Private ParentAddin As ThisAddIn

    Public Sub New(ByVal addin As ThisAddIn)
        ParentAddin = addin
    End Sub


    Public Function GetOutlookVersion() As String
        ' Every version check below treats "error" as an unsupported version.
        If ParentAddin Is Nothing Then Return "error"

        Dim version As String = String.Empty

        ' The first two characters of the version string, e.g. "14.0.0..." gives "14", while
        ' single-digit majors keep the dot, as in "9.".
        Select Case Left(ParentAddin.Application.Version, 2)

            Case "7."
                version = "95"
            Case "8."
                version = "97"
            Case "9."
                version = "2000"
            Case "10"
                version = "2002"
            Case "11"
                version = "2003"
            Case "12"
                version = "2007"
            Case "14"
                version = "2010"
            Case "15"
                version = "2013"
            Case "16"
                version = "2016"
            Case Else
                ' Any major not listed, including 13 and anything above 16, becomes "unknown".
                version = "unknown"
        End Select

        Return version
    End Function

    Public Function IsOutlook2010() As Boolean
        If (GetOutlookVersion = "2010") Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function IsOutlook2013OrNewer() As Boolean
        Select Case GetOutlookVersion()
            ' "unknown" and "error" return False, so unlisted newer majors are not treated as 2013
            ' or newer.
            Case "2013", "2016"

                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Function ValidOutlookVersion() As Boolean
        Select Case GetOutlookVersion()
            Case "2010", "2013", "2016"
                Return True
            Case Else
                Return False
        End Select
    End Function

End Class
