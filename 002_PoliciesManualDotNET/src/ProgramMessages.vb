Option Strict On
Option Explicit On 

Public Class ProgramMessages

    Dim _progMsgDataTable As DataTable

    ''' <summary>
    ''' Reads the whole table once, so later lookups are in memory and do not see rows changed after
    ''' construction.
    ''' </summary>
    Public Sub New()
        'initialize _progMsgDatatable
        _progMsgDataTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ProgramMessages")

    End Sub

    Public Function GetMessage(name As String) As String
        Dim result As String = String.Empty
        ' Nothing counts as an empty name, and quotes are doubled for the DataTable.Select filter.
        Dim filterName As String = If(name, String.Empty).Replace("'", "''")
        Dim selectedRows As DataRow() = _progMsgDataTable.Select("Name = '" & filterName & "'")

        ' Returns the first match's MsgValue, or an empty string when no row matches.
        If selectedRows.GetLength(0) > 0 Then
            result = CStr(selectedRows(0)("MsgValue"))
        End If

        Return result
    End Function

End Class
