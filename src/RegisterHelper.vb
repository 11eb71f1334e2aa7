''' <summary>
''' Reads and writes string values in the ScoreSummary/Settings section of the per-user VB settings
''' store, and separately checks whether the local time has passed a fixed cutoff.
''' </summary>
Public Class RegisterHelper
    '查询注册表
    Public Shared Function getRegistry(strKey As String) As String
        On Error Resume Next
        Dim _strValue As String = ""
        _strValue = GetSetting("ScoreSummary", "Settings", strKey, "")
        ' A failed read returns empty, like a missing key.
        If Err.Number > 0 Then
            Return ""
        End If
        Return _strValue
    End Function

    '写入注册表
    Public Shared Function setRegistry(strKey As String, strVal As String) As Boolean
        On Error Resume Next
        SaveSetting("ScoreSummary", "Settings", strKey, strVal)
        Return True
    End Function

End Class

Public Class RegCheckHelper

    Public Shared Function isOverTime() As Boolean
        On Error Resume Next
        Dim dtLimit As New Date(2015, 8, 1)
        Dim dtNow As New Date
        dtNow = Date.Now
        Dim dtSpan As New TimeSpan
        dtSpan = dtLimit - dtNow
        ' Negative only once now is past the cutoff; the cutoff instant itself counts as not over
        ' time.
        If dtSpan.TotalDays < 0 Then
            '超时
            Return True
        Else
            '未超时
            Return False
        End If
    End Function

End Class
