Imports System.IO
Imports SubSystems.TE
Imports Crownwood.DotNetMagic.Controls

Public Class PolicyLog

    ''' <summary>
    ''' Struct to hold info for the nodes tag.
    ''' </summary>
    Public Structure TNodeLog
        Public TreeNodeInfo As PolicyTree.TNodeInfo
        'Flags if this node has a log file or not.
        Public LogExists As Boolean
    End Structure

    Public Shared Sub CreatePolicyLog(ByVal databaseGuid As String, ByVal policyTreeId As Integer, ByVal policyVersion As String, _
                                      ByVal tern1 As Tern)
        'This method is called to create a log file in
        'the appropriate directory. Any missing directories
        'on the way are created.
        Dim logDir, logFilePath As String

        ' Every failure, including a failed save, ends in a message box and is not rethrown, so
        ' the caller cannot tell whether the log was written.
        Try
            'Create the Data directory
            'if it doesn't exist.
            Dim dataDir As String = Path.Combine(CommonAppDataProductDir, "Data")
            If Not Directory.Exists(dataDir) Then
                Directory.CreateDirectory(dataDir)
            End If

            'Create the Log dir if it doesn't exist.
            Dim policyLogDir As String = Path.Combine(dataDir, "PolicyLog")
            If Not Directory.Exists(policyLogDir) Then
                Directory.CreateDirectory(policyLogDir)
            End If

            'Create the database guid directory if it doesn't exist.
            logDir = Path.Combine(policyLogDir, databaseGuid)
            If Not Directory.Exists(logDir) Then
                Directory.CreateDirectory(logDir)
            End If

            'Create the policy tree id directory if it doesn't exist.
            Dim policyTreeIdDir As String = Path.Combine(logDir, policyTreeId.ToString())
            If Not Directory.Exists(policyTreeIdDir) Then
                Directory.CreateDirectory(policyTreeIdDir)
            End If

            logFilePath = Path.Combine(policyTreeIdDir, policyVersion + ".rtf")

            ' The output format is set on the control right before the save it is meant for.
            tern1.TerSetOutputFormat(2)

            'If save fails then raise an error.
            If Not tern1.SaveTerFile(logFilePath) Then
                ' SaveTerFile reports failure through its return value, so it is turned into an
                ' exception here to reach the shared message box in the Catch.
                Throw New Exception("Failed to save.")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CreatePolicyLog", _
            MessageBoxButtons.OK, MessageBoxIcon.Error, _
            MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Loads a log into tern1 when the file exists. A missing file is ignored without a message,
    ''' and tern1 keeps whatever it already showed. The path is normally the Tag that
    ''' RefreshLogTreeControl puts on a log node.
    ''' </summary>
    Public Shared Sub OpenPolicyLog(ByVal logFilePath As String, ByVal tern1 As Tern)
        If File.Exists(logFilePath) Then
            tern1.ReadTerFile(logFilePath)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the log tree for one policy: a single root node named policyName, with one child
    ''' per .rtf file in that policy's log folder. Each child is named after the file without its
    ''' extension, which is the version.
    ''' </summary>
    Public Shared Sub RefreshLogTreeControl(ByVal databaseGuid As String, ByVal policyTreeId As Integer, _
                                           ByVal policyName As String, ByVal treeControl1 As TreeControl)

        Dim logDir, logPolicyIdDir, databaseGuidDir, rtfPath As String
        Dim rootlogNode As Node

        Try
            rootlogNode = New Node(policyName)

            'Clear the tree control and add the policy root node.
            treeControl1.Nodes.Clear()
            ' The tree is cleared and the root added before the folder is checked, so a policy
            ' with no logs still shows its root node.
            treeControl1.Nodes.Add(rootlogNode)


            logDir = Path.Combine(CommonAppDataProductDir, "Data")
            logDir = Path.Combine(logDir, "PolicyLog")

            'databaseGuidDir is the directory that holds the log files to be put into the tree control.
            databaseGuidDir = Path.Combine(logDir, databaseGuid)

            'logPolicyIdDir is the directory that holds the log files to be put into the tree control.
            logPolicyIdDir = Path.Combine(databaseGuidDir, policyTreeId.ToString())

            ' Returning here also skips ExpandAll, which has nothing to expand when no logs exist.
            If Not Directory.Exists(logPolicyIdDir) Then
                'There are no log files so exit.
                Return
            End If

            'Get the files from the log dir and add their file names 
            'without extension to the log tree control.

            ' Loop over each file in current folder
            For Each rtfPath In Directory.GetFiles(logPolicyIdDir)

                ' Select only those with .rtf extension
                If (String.Compare(Path.GetExtension(rtfPath), ".rtf", True) = 0) Then
                    ' The extension test ignores case, so ".RTF" files are listed too, and files
                    ' with any other extension are skipped.
                    Dim logNode As Node = New Node(Path.GetFileNameWithoutExtension(rtfPath))
                    'Set the tag for the node to the path.
                    logNode.Tag = rtfPath
                    'Add the log node below the policy root node.
                    rootlogNode.Nodes.Add(logNode)
                End If
            Next rtfPath

            ' Auto-collapse is turned off before ExpandAll so that all log nodes stay visible
            ' under the root.
            treeControl1.GroupAutoCollapse = False
            treeControl1.ExpandAll()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in RefreshLogTreeControl", _
            MessageBoxButtons.OK, MessageBoxIcon.Error, _
            MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Entry point for marking the main policy tree. It resolves the database's log folder and
    ''' starts the recursive walk at the tree's root nodes, passing Nothing as parentNode.
    ''' </summary>
    Public Shared Sub UpdateTreeNodesWithLog(ByVal databaseGuid As String, ByVal treeControl1 As TreeControl, _
      ByVal imageList1 As ImageList)
        Dim logDir, databaseGuidDir As String

        Try
            logDir = Path.Combine(CommonAppDataProductDir, "Data")
            logDir = Path.Combine(logDir, "PolicyLog")

            'databaseGuidDir is the directory that holds the log files to be put into the tree control.
            databaseGuidDir = Path.Combine(logDir, databaseGuid)

            ' treeControl1 is passed only here, because only the root-level branch reads it.
            UpdateTreeNodeWithLog(databaseGuidDir, imageList1, Nothing, treeControl1)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateTreeNodesWithLog", _
            MessageBoxButtons.OK, MessageBoxIcon.Error, _
            MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Walks the tree depth-first. For each node it looks for a folder named after the node's
    ''' PolicyTreeID, decides whether real logs exist, sets image 15 when they do, and replaces the
    ''' node's Tag with a TNodeLog. Each node's Tag must still hold a PolicyTree.TNodeInfo when this
    ''' runs, because the CType cast expects that type.
    ''' </summary>
    Private Shared Sub UpdateTreeNodeWithLog(ByVal databaseGuidDirPath As String, ByVal imageList1 As ImageList, _
                                             Optional ByVal parentNode As Node = Nothing, _
                                             Optional ByVal treeControl1 As TreeControl = Nothing)
        'If nothing has been passed to the parentNode then the root nodes
        'of the tree control are processed.

        Dim treeNodeInfo As PolicyTree.TNodeInfo
        Dim currentNode As Node
        Dim i, numLogRtfFiles As Integer
        Dim currentPolicyTreeIdDir As String
        ' Passed ByRef to GetTheNumberOfRtfFiles, which sets it to the last .rtf path it finds. It
        ' is only read when exactly one file was found, and in that case it holds that file's
        ' path.
        Dim lastFilePath As String = String.Empty
        ' One structure is reused for every node. Because it is a value type, assigning it to a
        ' Tag stores a separate copy each time.
        Dim nodeLog As PolicyLog.TNodeLog

        ' Both branches do the same work. They differ only in whether they loop over the tree's
        ' root nodes or over parentNode's children.
        If parentNode Is Nothing Then
            'Loop over each main policy node, 1.0.0.0 
            'and below for child nodes.
            For i = 0 To treeControl1.Nodes.Count - 1
                currentNode = treeControl1.Nodes(i)

                ' The flag is reset for each node, so a value from the previous node can never
                ' carry over.
                nodeLog.LogExists = False
                treeNodeInfo = CType(currentNode.Tag, PolicyTree.TNodeInfo)

                currentPolicyTreeIdDir = Path.Combine(databaseGuidDirPath, treeNodeInfo.PolicyTreeID.ToString())

                If Directory.Exists(currentPolicyTreeIdDir) Then
                    'The policyTreeID dir exists so are there any log files in it?
                    numLogRtfFiles = CType(GetTheNumberOfRtfFiles _
                        (currentPolicyTreeIdDir, lastFilePath), Integer)
                    If numLogRtfFiles > 1 Then

                        'There is more than one log file so set the
                        'current node image.
                        currentNode.Image = imageList1.Images(15)

                        'The policy has log files so set the flag true.
                        nodeLog.LogExists = True

                    ElseIf numLogRtfFiles = 1 Then
                        'Only one file exists. Does this file represent 1.0.0.0?
                        If String.Compare(Path.GetFileNameWithoutExtension(lastFilePath), "1.0.0.0", True) <> 0 Then
                            'The lastFilePath is not 1.0.0.0, then it is a real log file
                            'so apply the icon to show.
                            currentNode.Image = imageList1.Images(15)
                            'The policy has log files so set the flag true.
                            nodeLog.LogExists = True
                        End If
                    End If
                End If

                ' The original node info is kept inside the TNodeLog, so code reading the new Tag
                ' can still reach it.
                nodeLog.TreeNodeInfo = treeNodeInfo
                'Add the policy tree id to the tag info for the node.
                currentNode.Tag = nodeLog

                ' Recurses into this node's children. treeControl1 is left out because the child
                ' branch never uses it.
                UpdateTreeNodeWithLog(databaseGuidDirPath, imageList1, currentNode)
            Next i
        Else

            'Loop over each child node of parentNode and look for rtf log files
            'for that node.

            For i = 0 To parentNode.Nodes.Count - 1
                ' Child nodes get exactly the same test as root nodes. Their log folders are also
                ' looked up directly under the database's folder, not nested under their parent's
                ' id.
                currentNode = parentNode.Nodes(i)

                nodeLog.LogExists = False
                treeNodeInfo = CType(currentNode.Tag, PolicyTree.TNodeInfo)

                currentPolicyTreeIdDir = Path.Combine(databaseGuidDirPath, treeNodeInfo.PolicyTreeID.ToString())

                If Directory.Exists(currentPolicyTreeIdDir) Then
                    'The policyTreeID dir exists so are there any log files in it?
                    numLogRtfFiles = CType(GetTheNumberOfRtfFiles _
                        (currentPolicyTreeIdDir, lastFilePath), Integer)
                    If numLogRtfFiles > 1 Then

                        'There is more than one log file so set the
                        'current node image.
                        currentNode.Image = imageList1.Images(15)

                        'The policy has log files so set the flag true.
                        nodeLog.LogExists = True

                    ElseIf numLogRtfFiles = 1 Then
                        'Only one file exists. Does this file represent 1.0.0.0?
                        If String.Compare(Path.GetFileNameWithoutExtension(lastFilePath), "1.0.0.0", True) <> 0 Then
                            'The lastFilePath is not 1.0.0.0, then it is a real log file
                            'so apply the icon to show.
                            currentNode.Image = imageList1.Images(15)
                            'The policy has log files so set the flag true.
                            nodeLog.LogExists = True
                        End If
                    End If
                End If

                nodeLog.TreeNodeInfo = treeNodeInfo
                'Add the policy tree id to the tag info for the node.
                currentNode.Tag = nodeLog

                UpdateTreeNodeWithLog(databaseGuidDirPath, imageList1, currentNode)
            Next i
        End If

    End Sub

    ''' <summary>
    ''' Counts the .rtf files in one policy's log folder, ignoring case in the extension. It also
    ''' reports the last matching path through lastFilePath. The folder must exist, and callers
    ''' check this first. No return type is declared, so callers convert the result with CType.
    ''' </summary>
    Private Shared Function GetTheNumberOfRtfFiles(ByVal policyTreeIdDirPath As String, ByRef lastFilePath As String)
        'Checks the passed policyTreeIdDirPath and returns the number of 
        'rtf files it contains.
        Dim rtfPath As String
        Dim rtfFileCount As Integer = 0

        ' Loop over each file in current policy tree id directory
        For Each rtfPath In Directory.GetFiles(policyTreeIdDirPath)

            ' Select only those with .rtf extension
            If (String.Compare(Path.GetExtension(rtfPath), ".rtf", True) = 0) Then
                rtfFileCount += 1
                ' Each match overwrites the previous value, so only the last file enumerated
                ' remains. The caller only relies on this when the count is 1.
                lastFilePath = rtfPath
            End If
        Next rtfPath

        ' Returns 0 when the folder holds no .rtf files. In that case lastFilePath keeps the value
        ' it had on entry.
        Return rtfFileCount

    End Function

End Class
