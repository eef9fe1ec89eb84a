Imports System.Data.OleDb
Imports System.IO
Imports SubSystems.TE

''' <summary>
''' Copies a template database, then moves the old nested Procedures records into the new PolicyTree
''' and PolicyText tables, driving the wizard form's progress bar as it goes.
''' </summary>
Public Class PmDbConversion
    Private _pmDbConvWzrdForm As PmDbConvWizardForm
    Private _oldPmFile As PMFile
    Private _newPmFile As PMFile
    Private _cn As OleDbConnection = Nothing
    Private _ds As DataSet
    Private _policyTreeDa As OleDbDataAdapter
    Private _policyTextDa As OleDbDataAdapter
    Private _policyTreeDt As DataTable
    Private _policyTextDt As DataTable
    Private _policyTreeCb As OleDbCommandBuilder
    Private _policyTextCb As OleDbCommandBuilder
    Private _tempTern As Tern
    Private _totalLegitimatePolicyTreeNodes As Integer
    Private _policyNumNumeric As Integer

    ''' <summary>
    ''' Write-only and must be set before Convert, because Convert reads the template path, the
    ''' target path in TextBox1, the open old file and ProgressBar1 from this form.
    ''' </summary>
    Public WriteOnly Property PmDbConvWzrdForm() As PmDbConvWizardForm
        Set(ByVal Value As PmDbConvWizardForm)
            _pmDbConvWzrdForm = Value
        End Set
    End Property

    Public Function Convert() As Boolean
        Try
            ' Passing True overwrites any existing file at the target path, so the new database
            ' always starts from the template.
            File.Copy(_pmDbConvWzrdForm.MainForm.NewOpenForm.PmTemplateFilePath, _
                _pmDbConvWzrdForm.TextBox1.Text, True)

            _oldPmFile = _pmDbConvWzrdForm.MainForm.PMFile
            _newPmFile = New PMFile(_pmDbConvWzrdForm.TextBox1.Text)

            'Create All PM Database Tables
            _newPmFile.CreateAllPMDatabaseTables("", False)

            'Compute the total of legitimate nodes in the new Policy Tree
            _totalLegitimatePolicyTreeNodes = 0
            ' Counts every record by the same recursive ChildOf walk that PopulatePolicyTree uses.
            ' Each record is counted once, so the bar's maximum matches the one step per record
            ' added later.
            GetTotalOfLegitimatePolicyTreeNodes(0)
            With _pmDbConvWzrdForm.ProgressBar1
                .Maximum = _totalLegitimatePolicyTreeNodes
                .Value = 0
                .Style = ProgressBarStyle.Continuous
            End With

            _cn = _newPmFile.Database.Connection
            _cn.Open()

            ' Tables are set up only after the connection is open, since the adapters use it to
            ' read the schema.
            InitDataTables()

            'Populate the Policy Tree Table
            _policyNumNumeric = 0
            PopulatePolicyTree(ChildOf:=0, pNodeId:=0)

            ' PolicyTree rows are written before PolicyText rows. Nothing reaches the database
            ' until these two calls, so an exception earlier in the walk writes no rows.
            _policyTreeDa.Update(_ds, "PolicyTree")
            _policyTextDa.Update(_ds, "PolicyText")

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in Convert", MessageBoxButtons.OK, _
                MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        Finally
            ' Runs on success and on error, so the connection is not left open after a failed
            ' conversion.
            If Not _cn Is Nothing Then _cn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Adds one PolicyTree row for each child of ChildOf and then recurses into that child. Rows
    ''' therefore land in preorder, with each parent before its descendants.
    ''' </summary>
    Private Sub PopulatePolicyTree(ByVal ChildOf As Integer, ByVal pNodeId As Integer)
        Dim dataReader As DataTable, i As Integer, dtRow As DataRow, pmRow As DataRow
        Dim query As String = "SELECT * FROM Procedures WHERE ChildOf = " & ChildOf

        dataReader = _oldPmFile.Database.ExecuteReader(query)
        For i = 0 To dataReader.Rows.Count - 1
            dtRow = dataReader.Rows(i)
            pmRow = _policyTreeDt.NewRow
            pmRow("PolicyName") = dtRow("Procedure")
            ' Only records deeper than level 2 get a policy number. For example, the third such
            ' record met gets "PN0003".
            If dtRow("Level") > 2 Then
                _policyNumNumeric += 1
                pmRow("PolicyNo") = "PN" & _policyNumNumeric.ToString("0000")
            End If
            pmRow("Depth") = dtRow("Level")
            ' NodeOrder is the 1-based position among siblings, in the order the query returns
            ' them.
            pmRow("NodeOrder") = i + 1
            pmRow("PNodeID") = pNodeId
            If dtRow("Level") = 1 Then
                pmRow("NodeType") = "Handbook"
            ElseIf dtRow("Level") = 2 Then
                pmRow("NodeType") = "Group"
            Else
                pmRow("NodeType") = "Policy"
            End If
            ' A null date, or one the new column will not accept, is stored as 1901/01/01 instead.
            If IsDBNull(dtRow("CreatedDate")) Then
                pmRow("CreatedDate") = "1901/01/01"
            Else
                Try
                    pmRow("CreatedDate") = dtRow("CreatedDate")
                Catch ex As Exception
                    pmRow("CreatedDate") = "1901/01/01"
                End Try
            End If
            If IsDBNull(dtRow("ModifiedDate")) Then
                pmRow("ModifiedDate") = "1901/01/01"
            Else
                Try
                    pmRow("ModifiedDate") = dtRow("ModifiedDate")
                Catch ex As Exception
                    pmRow("ModifiedDate") = "1901/01/01"
                End Try
            End If
            pmRow("CreatedBy") = dtRow("CreatedBy")
            pmRow("ModifiedBy") = dtRow("ModifiedBy")
            pmRow("ApprovedBy") = dtRow("ApprovedBy")
            ' StatusID is set only for policies and is the old Status plus one, so Status 0
            ' becomes StatusID 1.
            If dtRow("Level") > 2 Then pmRow("StatusID") = dtRow("Status") + 1
            _policyTreeDt.Rows.Add(pmRow)

            If dtRow("Level") > 2 Then
                'Populate PolicyText
                PopulatePolicyText(dtRow, _policyTreeDt.Rows(_policyTreeDt.Rows.Count - 1)("PolicyTreeID") + 1)
            End If

            ' One step per record, whatever its level, to match the earlier count.
            _pmDbConvWzrdForm.ProgressBar1.Value += 1

            ' The record's RecordID selects its children in the old table. The value passed as
            ' their parent is the PolicyTreeID of the row just added, plus one.
            PopulatePolicyTree(dtRow("RecordID"), _
                _policyTreeDt.Rows(_policyTreeDt.Rows.Count - 1)("PolicyTreeID") + 1)
        Next
    End Sub

    ''' <summary>
    ''' Adds every record reachable below ChildOf to the running total; a record with no children
    ''' adds just itself.
    ''' </summary>
    Private Sub GetTotalOfLegitimatePolicyTreeNodes(ByVal ChildOf As Integer)
        Dim dataReader As DataTable, i As Integer, dtRow As DataRow
        Dim query As String = "SELECT * FROM Procedures WHERE ChildOf = " & ChildOf

        dataReader = _oldPmFile.Database.ExecuteReader(query)
        For i = 0 To dataReader.Rows.Count - 1
            dtRow = dataReader.Rows(i)
            _totalLegitimatePolicyTreeNodes += 1
            GetTotalOfLegitimatePolicyTreeNodes(dtRow("RecordID"))
        Next
    End Sub

    ''' <summary>
    ''' Builds one PolicyText row for a policy from its four RTF fields, linked by the given
    ''' PolicyTreeID.
    ''' </summary>
    Private Sub PopulatePolicyText(ByVal dtRow As DataRow, ByVal policyTreeId As Integer)
        Dim pmRow As DataRow

        pmRow = _policyTextDt.NewRow
        pmRow("Description") = GetRtfStringFromBLOB(dtRow, "Description")
        pmRow("Purpose") = GetRtfStringFromBLOB(dtRow, "Purpose")
        pmRow("Scope") = GetRtfStringFromBLOB(dtRow, "Scope")
        pmRow("Document") = GetRtfStringFromBLOB(dtRow, "Document")
        pmRow("PolicyTreeID") = policyTreeId
        _policyTextDt.Rows.Add(pmRow)
    End Sub

    ''' <summary>
    ''' Decodes the stored bytes as UTF-16 (UnicodeEncoding). A null field gives an empty string. A
    ''' failure shows a message and also gives an empty string, so the conversion carries on.
    ''' </summary>
    Private Function GetRtfStringFromBLOB(ByVal dtRow As DataRow, _
        ByVal fieldName As String) As String
        Dim strReturn As String = String.Empty
        Dim rtfString As String
        Try
            rtfString = ""
            If Not IsDBNull(dtRow(fieldName)) Then
                Dim byteRtf() As Byte = dtRow(fieldName)
                Dim uniEncoding As New System.Text.UnicodeEncoding()
                rtfString = uniEncoding.GetString(byteRtf)
            End If
            Return rtfString
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetRtfStringFromBLOB", MessageBoxButtons.OK, _
                MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return strReturn
        End Try
    End Function

    Private Sub InitDataTables()
        _ds = New DataSet
        _policyTreeDa = New OleDbDataAdapter("SELECT * FROM PolicyTree", _cn)
        _policyTreeCb = New OleDbCommandBuilder(_policyTreeDa)
        ' FillSchema loads only the table structure, not rows, so the table starts empty. The
        ' command builder then makes the inserts used by Update.
        _policyTreeDa.FillSchema(_ds, SchemaType.Source)
        _policyTreeDt = _ds.Tables("Table")
        ' The rename is needed because the next FillSchema also names its table "Table". Without
        ' it, both adapters would share one DataTable.
        _policyTreeDt.TableName = "PolicyTree"

        _policyTextDa = New OleDbDataAdapter("SELECT * FROM PolicyText", _cn)
        _policyTextCb = New OleDbCommandBuilder(_policyTextDa)
        _policyTextDa.FillSchema(_ds, SchemaType.Source)
        _policyTextDt = _ds.Tables("Table")
        _policyTextDt.TableName = "PolicyText"
    End Sub

    ''' <summary>
    ''' Builds a Tern control that fills its parent and shows a status bar and both scroll bars. It
    ''' is left out of tab order.
    ''' </summary>
    Public Function CreateTern() As Tern
        Dim tern As New Tern

        tern.TerSetZoom(100)
        tern.TerSetFlags2(True, 512)
        tern.ShowStatusBar = True
        tern.VertScrollBar = True
        tern.HorzScrollBar = True
        tern.TabStop = False
        tern.Dock = DockStyle.Fill
        tern.TerCommand(744)

        Return tern
    End Function

    ''' <summary>
    ''' Each instance creates one such control at construction and keeps it in _tempTern.
    ''' </summary>
    Public Sub New()
        _tempTern = CreateTern()
    End Sub
End Class
