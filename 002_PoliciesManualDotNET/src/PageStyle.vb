Imports SubSystems


''' <summary>
''' Keeps page styles in memory and applies a style's font settings to text in the editor. A
''' shared table, loaded by Initialize from the global settings database, backs the shared
''' lookups and records which style is the default. An instance wraps a separate table passed to
''' its constructor, and its methods ending in 2 read or change only that table.
''' ApplyStyleToTextArea reads the font row for a style, page and text area and pushes it into a
''' TE.Tern control.
''' </summary>
Public Class PageStyle

#Region "Member Variables"

    ''' <summary>
    ''' Shared copy of the PageStyle table in ascending PageStyleID order; every Initialize call
    ''' replaces it.
    ''' </summary>
    Public Shared StyleDataTable As DataTable
    ''' <summary>
    ''' Cached from the first ByDefault row at the last Initialize; it stays 0, and the name
    ''' stays Nothing, until such a row is found.
    ''' </summary>
    Private Shared _defaultStyleId As Integer
    Private Shared _defaultStyleName As String
    Private _styleDataTable2 As DataTable

#End Region

#Region "Property Procedures"

    Public Shared ReadOnly Property DefaultStyleName() As String
        Get
            Return _defaultStyleName
        End Get
    End Property

    ''' <summary>
    ''' Setting writes to the database: it clears ByDefault on every style, sets it on the given
    ''' ID, and then reloads so the cached ID and name follow. If the ID matches no row, no
    ''' style is left as default and the cached values keep their earlier contents.
    ''' </summary>
    Public Shared Property DefaultStyleId() As Integer
        Set(ByVal Value As Integer)
            Dim sql As String
            sql = "UPDATE PageStyle SET ByDefault = False"
            GlobalINIInst.GlobalINIDBInst.ExecuteNonQuery(sql)
            sql = "UPDATE PageStyle SET ByDefault = True WHERE PageStyleID = " & Value
            GlobalINIInst.GlobalINIDBInst.ExecuteNonQuery(sql)
            'Update data tables
            Initialize()
        End Set
        Get
            Return _defaultStyleId
        End Get
    End Property


    ''' <summary>
    ''' Changes only the in-memory instance table: every row is cleared and the matching row is
    ''' marked, with nothing written to the database.
    ''' </summary>
    Public WriteOnly Property DefaultStyleId2() As Integer
        Set(ByVal Value As Integer)
            Dim i As Integer
            For i = 0 To _styleDataTable2.Rows.Count - 1
                _styleDataTable2.Rows(i)("ByDefault") = False
                If _styleDataTable2.Rows(i)("PageStyleID") = Value Then
                    _styleDataTable2.Rows(i)("ByDefault") = True
                End If
            Next
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' When no style has that name, the function ends without a Return and so gives the Integer
    ''' default of 0.
    ''' </summary>
    Public Shared Function GetPageStyleIdFromPageStyleName(ByVal pageStyleName As String) As Integer
        Dim pageStyleDr() As DataRow
        pageStyleDr = StyleDataTable.Select("PageStyleName = '" & pageStyleName & "'")
        If pageStyleDr.GetLength(0) > 0 Then
            Return CInt(pageStyleDr(0).Item("PageStyleID"))
        End If
    End Function

    Public Function GetPageStyleIdFromPageStyleName2(ByVal pageStyleName As String) As Integer
        Dim pageStyleDr() As DataRow
        pageStyleDr = _styleDataTable2.Select("PageStyleName = '" & pageStyleName & "'")
        If pageStyleDr.GetLength(0) > 0 Then
            Return CInt(pageStyleDr(0).Item("PageStyleID"))
        End If
    End Function

    ''' <summary>
    ''' Name and colour are applied only when present and not empty, while size is applied on
    ''' every call. Any exception, such as CInt on a null FontSize, is shown in a message box,
    ''' and settings already pushed to the control stay in place.
    ''' </summary>
    Public Shared Sub ApplyStyleToTextArea(ByVal tern1 As TE.Tern, ByVal styleId As Integer, ByVal page As String, ByVal textArea As String, Optional ByVal isProtected As Boolean = False)
        Try
            Dim fontSetDr As DataRow
            fontSetDr = FontSet.GetFontSetDataRow(styleId, page, textArea)
            With fontSetDr
                'Font name
                If Not IsDBNull(.Item("FontName")) AndAlso Not String.IsNullOrEmpty(CStr(.Item("FontName"))) Then
                    tern1.SetTerFont(CStr(.Item("FontName")), True)
                End If
                'Font size
                tern1.SetTerPointSize(CInt(.Item("FontSize")), True)
                'Font color
                If Not IsDBNull(.Item("FontColor")) AndAlso Not String.IsNullOrEmpty(CStr(.Item("FontColor"))) Then
                    tern1.SetTerColor(Color.FromName(.Item("FontColor").ToString), True)
                End If
                'Char style
                tern1.SetTerCharStyle(512, False, True)
                tern1.SetTerCharStyle(2, False, True)
                tern1.SetTerCharStyle(4, False, True)
                tern1.SetTerCharStyle(1, False, True)
                If isProtected = True Then
                    tern1.SetTerCharStyle(512, True, True)
                End If
                If CBool(.Item("Bold")) = True Then
                    tern1.SetTerCharStyle(2, True, True)
                End If
                If CBool(.Item("Italic")) = True Then
                    tern1.SetTerCharStyle(4, True, True)
                End If
                If CBool(.Item("Underline")) = True Then
                    tern1.SetTerCharStyle(1, True, True)
                End If
                'Para fmt
                If Not IsDBNull(.Item("Align")) AndAlso Not String.IsNullOrEmpty(CStr(.Item("Align"))) Then
                    Select Case .Item("Align").ToString
                        Case "Left"
                            tern1.SetTerParaFmt(1024, True, True)
                        Case "Center"
                            tern1.SetTerParaFmt(1, True, True)
                        Case "Right"
                            tern1.SetTerParaFmt(2, True, True)
                        Case "Justify"
                            tern1.SetTerParaFmt(2048, True, True)
                    End Select
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ApplyStyleToTextArea", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the shared table and takes the first row with ByDefault set as the default; with
    ''' no such row, the cached ID and name keep their earlier values.
    ''' </summary>
    Public Shared Sub Initialize()
        Dim pageStyleDr() As DataRow
        Dim sql As String
        sql = "SELECT * FROM PageStyle ORDER BY PageStyleID ASC"
        StyleDataTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader(sql)
        pageStyleDr = StyleDataTable.Select("ByDefault = True")
        If pageStyleDr.GetLength(0) > 0 Then
            _defaultStyleId = CInt(pageStyleDr(0).Item("PageStyleID"))
            _defaultStyleName = CStr(pageStyleDr(0).Item("PageStyleName"))
        End If
    End Sub

    Public Sub New(ByVal styleDataTable As DataTable)
        _styleDataTable2 = styleDataTable
    End Sub


#End Region

End Class
