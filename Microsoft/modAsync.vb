' Holds module-wide search state, namely tags, result collections and completion flags, along with
' a connection string. It also provides two helpers that turn possibly missing values into
' strings.
Option Strict Off
Option Explicit On

Module modAsync
    Public oSearchObjectTag As String
    Public oSearchObjectTag2 As String
    Public oSearchObjectResults As Collection
    Public oSearchObjectResults2 As Collection
    Public bolDBContactsSearchCompleted As Boolean
    Public bolDBContactsCountCompleted As Boolean
    Public ConnectionString As String = ""

    ''' <summary>
    ''' Nothing gives an empty string, and each single quote is doubled, so it's becomes it''s.
    ''' </summary>
    Public Function DoubleSingleQuotes(ByVal TextToCheck As String) As String
        Try
            If TextToCheck Is Nothing Then
                DoubleSingleQuotes = ""
                Exit Function
            End If
            DoubleSingleQuotes = TextToCheck.Replace("'", "''")
        Catch ex As Exception
            DoubleSingleQuotes = TextToCheck
        End Try
    End Function

    ''' <summary>
    ''' Nothing and DBNull both give an empty string. Under On Error Resume Next, a failed
    ''' conversion leaves the result as Nothing.
    ''' </summary>
    Public Function CheckNull(ByVal oValue As Object) As String
        On Error Resume Next
        If oValue Is Nothing Then
            CheckNull = ""
            Exit Function
        ElseIf IsDBNull(oValue) Then
            CheckNull = ""
        Else
            CheckNull = CType(oValue, String)
        End If
    End Function

End Module
