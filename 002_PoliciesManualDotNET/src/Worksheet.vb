Option Strict Off
Option Explicit On
Imports MsExcel = Microsoft.Office.Interop.Excel
Imports MsWord = Microsoft.Office.Interop.Word
Imports OldExcel = Old.Excel9.Interop
Imports OldWord = Old.Word9.Interop

''' <summary>
''' Shared helpers for building the manual's workbook. Every public operation comes in two overloads
''' with the same steps: one takes the current Excel and Word interop types, and one takes the
''' Old.Excel9 and Old.Word9 types. Each method shows any error in a message box and then returns
''' Nothing or False instead of throwing, so callers must check the result.
''' </summary>
Public Class WorkSheet

#Region "Private TheActualName Variables and TheNO-ActualName Constant Variables Defined..."

    ''' <summary>
    ''' Name that CreateDefaultSheet1 gives the layout sheet; it is also one of the names
    ''' DeleteTheOthersPermanently keeps.
    ''' </summary>
    Private Shared _defaultSheet1Name As String = "WordLayout"

    ''' <summary>
    ''' Name that CreateTocWS gives the contents sheet; DeleteTheOthersPermanently keeps a sheet
    ''' with this name.
    ''' </summary>
    Private Shared _tocSheetName As String = "Table of Content"

    ''' <summary>
    ''' Name that CreateIndexTableWS gives the index sheet; DeleteTheOthersPermanently keeps a sheet
    ''' with this name.
    ''' </summary>
    Private Shared _indexTableSheetName As String = "IndexTable"

#End Region

#Region "Functions Defined..."

    ''' <summary>
    ''' Adds the layout sheet as the first sheet and embeds four objects loaded from blank.rtf in
    ''' the startup folder, stacked top to bottom as banner, warning, footer and policy title. The
    ''' embedding order fixes their OLEObjects indexes 1 to 4, and ExtractWordDocToFile relies on
    ''' those indexes to know which saved file is which.
    ''' </summary>
    Public Shared Function CreateDefaultSheet1(ByVal exApp As MsExcel.Application, _
                                        ByVal wb As MsExcel.Workbook) As MsExcel.Worksheet
        Try

            ' Inserting before the current first sheet makes this sheet index 1; CreateTocWS later
            ' inserts the contents sheet in front of it.
            Dim myPageSheet As MsExcel.Worksheet = wb.Worksheets.Add(before:=wb.Worksheets(1))

            With myPageSheet
                ' Excel rejects a name already used by another sheet, so a second call on the same
                ' workbook fails here; the Catch reports it and returns Nothing.
                .Name = _defaultSheet1Name

                ''Banner
                .OLEObjects.Add(Link:=False, Filename:=Application.StartupPath & "\blank.rtf", DisplayAsIcon:=False).Select()
                ' The Select call on the line above makes the new object the application's
                ' selection, so this ShapeRange is the object just embedded; the Select must stay
                ' before this read.
                Dim rBanner As MsExcel.ShapeRange = exApp.Selection.ShapeRange
                ' IncrementLeft and IncrementTop move the shape relative to where Excel placed it,
                ' so each object is shifted 50 points right and then down by its computed offset.
                rBanner.IncrementLeft(50)
                rBanner.IncrementTop(40)

                '' Warning
                .OLEObjects.Add(Link:=False, Filename:=Application.StartupPath & "\blank.rtf", DisplayAsIcon:=False).Select()
                Dim rWarng As MsExcel.ShapeRange = exApp.Selection.ShapeRange
                rWarng.IncrementLeft(50)
                ' Stacks the warning below the banner with a 10 point gap; for example, a banner
                ' 100 points high gives 40 + 100 + 10 = 150.
                rWarng.IncrementTop(40 + rBanner.Height + 10)

                '' Footer
                .OLEObjects.Add(Link:=False, Filename:=Application.StartupPath & "\blank.rtf", DisplayAsIcon:=False).Select()
                Dim rFooter As MsExcel.ShapeRange = exApp.Selection.ShapeRange
                rFooter.IncrementLeft(50)
                ' Continuing the example with a warning also 100 points high, the footer offset is
                ' 40 + 100 + 10 + 100 + 10 = 260.
                rFooter.IncrementTop(40 + rBanner.Height + 10 + rWarng.Height + 10)

                '' Policy Title
                .OLEObjects.Add(Link:=False, Filename:=Application.StartupPath & "\blank.rtf", DisplayAsIcon:=False).Select()
                Dim rPTitle As MsExcel.ShapeRange = exApp.Selection.ShapeRange
                rPTitle.IncrementLeft(50)
                ' With a 100 point footer as well, the title offset is 370, so there are 10 points
                ' between each pair. Heights are read from the shapes already placed, so the
                ' stacking follows their real sizes.
                rPTitle.IncrementTop(40 + rBanner.Height + 10 + rWarng.Height + 10 + rFooter.Height + 10)

            End With

            Return myPageSheet

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CreateDefaultSheet1", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            ' Nothing tells the caller that the layout sheet was not built; the error has already
            ' been shown.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Overload for the old interop types: it builds the same first layout sheet but embeds only
    ''' two objects, the banner and then the policy title.
    ''' </summary>
    Public Shared Function CreateDefaultSheet1(ByVal exApp9 As OldExcel.Application, _
                                        ByVal wb9 As OldExcel.Workbook) As OldExcel.Worksheet
        Try

            Dim myPageSheet9 As OldExcel.Worksheet = wb9.Worksheets.Add(before:=wb9.Worksheets(1))

            With myPageSheet9
                .Name = _defaultSheet1Name

                ''Banner
                .OLEObjects.Add(Link:=False, Filename:=Application.StartupPath & "\blank.rtf", DisplayAsIcon:=False).Select()
                Dim rBanner9 As OldExcel.ShapeRange = exApp9.Selection.ShapeRange
                rBanner9.IncrementLeft(50)
                rBanner9.IncrementTop(40)

                '' Policy Title
                .OLEObjects.Add(Link:=False, Filename:=Application.StartupPath & "\blank.rtf", DisplayAsIcon:=False).Select()
                Dim rPTitle9 As OldExcel.ShapeRange = exApp9.Selection.ShapeRange
                rPTitle9.IncrementLeft(50)
                ' For example, a banner 100 points high puts the title at an offset of 40 + 100 +
                ' 10 = 150 points.
                rPTitle9.IncrementTop(40 + rBanner9.Height + 10)

            End With

            Return myPageSheet9

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CreateDefaultSheet1", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            Return Nothing
        End Try
    End Function

    ''Create the Table of Contents Excel worksheet and add to the workbook.
    Public Shared Function CreateTocWS(ByVal wb As MsExcel.Workbook, _
                                        ByVal sheet1 As MsExcel.Worksheet) As MsExcel.Worksheet
        Try
            ' Using the given sheet as the anchor places the contents sheet directly in front of
            ' it.
            Dim tocWS As MsExcel.Worksheet = wb.Worksheets.Add(before:=sheet1)
            tocWS.Name = _tocSheetName

            ' Worksheets.Add leaves the new sheet active, so turning off gridlines and headings on
            ' the workbook's first window affects how the contents sheet is shown.
            wb.Windows(1).DisplayGridlines = False
            wb.Windows(1).DisplayHeadings = False

            Return tocWS
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CreateTocWS", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ' The caller gets Nothing after the message and must not go on to fill the sheet.
            Return Nothing
        End Try
    End Function

    ''Create the Table of Contents Excel worksheet and add to the workbook.
    Public Shared Function CreateTocWS(ByVal wb9 As OldExcel.Workbook, _
                                        ByVal sheet1_9 As OldExcel.Worksheet) As OldExcel.Worksheet
        Try
            ' Same steps as the current overload: insert before the layout sheet, name it, and
            ' hide gridlines and headings.
            Dim tocWS9 As OldExcel.Worksheet = wb9.Worksheets.Add(before:=sheet1_9)
            tocWS9.Name = _tocSheetName

            wb9.Windows(1).DisplayGridlines = False
            wb9.Windows(1).DisplayHeadings = False

            Return tocWS9
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CreateTocWS", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return Nothing
        End Try
    End Function

    Public Shared Function CreateIndexTableWS(ByVal wb As MsExcel.Workbook) As MsExcel.Worksheet
        Try
            ' Adding after the sheet at index Count makes the index sheet the last sheet in the
            ' workbook.
            Dim idxWs As MsExcel.Worksheet = wb.Worksheets.Add(after:=wb.Worksheets.Item(wb.Worksheets.Count))
            idxWs.Name = _indexTableSheetName

            ' Every cell on the sheet gets the General format, so values written later are not
            ' shown under some other number format.
            idxWs.Cells.NumberFormat = "General"

            ' Setting ColumnWidth through one cell sets the width of its whole column, so columns
            ' A and C become 35 wide while column B keeps the default width.
            With CType(idxWs.Cells.Item(1, 1), MsExcel.Range)
                .ColumnWidth = 35
            End With
            With CType(idxWs.Cells.Item(1, 3), MsExcel.Range)
                .ColumnWidth = 35
            End With

            Return idxWs
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CreateIndexTableWS", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return Nothing
        End Try
    End Function

    Public Shared Function CreateIndexTableWS(ByVal wb9 As OldExcel.Workbook) As OldExcel.Worksheet
        Try
            ' Same steps as the current overload: the sheet is added last, given General format,
            ' and columns A and C are set to width 35.
            Dim idxWs9 As OldExcel.Worksheet = wb9.Worksheets.Add(after:=wb9.Worksheets.Item(wb9.Worksheets.Count))
            idxWs9.Name = _indexTableSheetName

            idxWs9.Cells.NumberFormat = "General"

            With CType(idxWs9.Cells.Item(1, 1), OldExcel.Range)
                .ColumnWidth = 35
            End With
            With CType(idxWs9.Cells.Item(1, 3), OldExcel.Range)
                .ColumnWidth = 35
            End With

            Return idxWs9
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CreateIndexTableWS", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Protects every worksheet in index order with the same fixed password. If one sheet fails,
    ''' the loop stops there, the sheets after it stay unprotected, and False is returned after the
    ''' message.
    ''' </summary>
    Public Shared Function ProtectAllMSExcelWorkSheets(ByVal wb As MsExcel.Workbook) As Boolean

        Try
            Dim sheetIndex As Integer
            For sheetIndex = 1 To wb.Worksheets.Count

                ' Worksheets(index) returns an Object, and Option Strict is Off, so Protect is
                ' resolved at run time.
                wb.Worksheets(sheetIndex).Protect("9957")

            Next

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ProtectAllMSExcelWorkSheets", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try

    End Function

    Public Shared Function ProtectAllMSExcelWorkSheets(ByVal wb As OldExcel.Workbook) As Boolean

        Try
            Dim sheetIndex As Integer
            For sheetIndex = 1 To wb.Worksheets.Count

                ' Same loop over the old interop workbook, with the same password and the same
                ' stop on the first failure.
                wb.Worksheets(sheetIndex).Protect("9957")

            Next

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ProtectAllMSExcelWorkSheets", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Turns wsName into a name no sheet in wb already uses and writes it back through ByRef. If
    ''' CheckNodeName rejects the name, forbidden characters are stripped first and the name is cut
    ''' to 30 characters; then _1, _2 and so on are appended until the name is free, ignoring case.
    ''' A Nothing name makes AdjustNodeName throw, which is reported, and False is returned with
    ''' wsName unchanged.
    ''' </summary>
    Public Shared Function GetTheRightWSName(ByVal wb As MsExcel.Workbook, ByRef wsName As String) As Boolean
        Try
            Dim i As Integer

            If CheckNodeName(wsName) = False Then
                wsName = AdjustNodeName(wsName)
            End If

            ' isNum marks that the name now ends with a suffix this loop added, so only that
            ' suffix is removed before the next number goes on. A numeric suffix the caller's name
            ' already had survives the first pass.
            Dim isNum As Boolean = False

            i = 0
            ' Each pass checks the full candidate against every sheet again, so the loop ends only
            ' when the name is free. For example, with "Rules" and "Rules_1" both present, "Rules"
            ' becomes "Rules_1" and then "Rules_2".
            Do While WSNameExists(wb, wsName)
                i = i + 1

                If isNum = True Then
                    ' For example, "Rules_1" splits on "_" into a last part "1", which is numeric,
                    ' so the name returns to "Rules" before the next number is added.
                    Dim strAry() As String = wsName.Split("_")
                    Dim lastStr As String = strAry(strAry.Length - 1)
                    If IsNumeric(lastStr) Then
                        wsName = wsName.Substring(0, wsName.LastIndexOf("_"))

                    End If
                End If

                ' Cutting to 28 characters leaves room for "_" and one digit; a 30 character name
                ' plus "_1" becomes 28 + 2 = 30 characters.
                If wsName.Length > 28 Then wsName = wsName.Substring(0, 28)

                wsName = wsName & "_" & i.ToString()
                isNum = True

            Loop

            ' True means wsName now holds a name that no current sheet uses.
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetTheRightWSName", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Overload for the old interop workbook, with the same cleaning, suffix loop and 28 character
    ''' cut as the current one.
    ''' </summary>
    Public Shared Function GetTheRightWSName(ByVal wb9 As OldExcel.Workbook, ByRef wsName As String) As Boolean
        Try
            Dim i As Integer

            If CheckNodeName(wsName) = False Then
                wsName = AdjustNodeName(wsName)
            End If

            Dim isNum As Boolean = False

            i = 0
            Do While WSNameExists(wb9, wsName)
                i = i + 1

                If isNum = True Then
                    Dim strAry() As String = wsName.Split("_")
                    Dim lastStr As String = strAry(strAry.Length - 1)
                    If IsNumeric(lastStr) Then
                        wsName = wsName.Substring(0, wsName.LastIndexOf("_"))

                    End If
                End If

                If wsName.Length > 28 Then wsName = wsName.Substring(0, 28)

                wsName = wsName & "_" & i.ToString()
                isNum = True

            Loop

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetTheRightWSName", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes every character that CheckNodeName rejects and keeps only the first 30 characters,
    ''' which matches CheckNodeName's length limit. A name made up only of forbidden characters
    ''' becomes an empty string.
    ''' </summary>
    Private Shared Function AdjustNodeName(ByVal nodeName As String) As String
        nodeName = nodeName.Replace(":", String.Empty)
        nodeName = nodeName.Replace("\", String.Empty)
        nodeName = nodeName.Replace("/", String.Empty)
        nodeName = nodeName.Replace("?", String.Empty)
        nodeName = nodeName.Replace("*", String.Empty)
        nodeName = nodeName.Replace("[", String.Empty)
        nodeName = nodeName.Replace("]", String.Empty)

        If (nodeName.Length > 30) Then
            nodeName = nodeName.Substring(0, 30)
        End If

        Return nodeName
    End Function

    ''' <summary>
    ''' Returns False for Nothing or an empty name, for names over 30 characters, and for names
    ''' containing any of : \ / ? * [ ]; otherwise it returns True. GetTheRightWSName calls
    ''' AdjustNodeName only on a False result.
    ''' </summary>
    Private Shared Function CheckNodeName(ByVal nodeName As String) As Boolean
        Dim Result As Boolean = True

        If String.IsNullOrEmpty(nodeName) Then
            Result = False
        Else
            Dim chr As Char
            Dim strArray() As Char = nodeName.ToCharArray()
            If (strArray.Length > 30) Then
                Result = False
            Else
                For Each chr In strArray
                    If CStr(chr) = ":" Or CStr(chr) = "\" Or CStr(chr) = "/" Or CStr(chr) = "?" _
                    Or CStr(chr) = "*" Or CStr(chr) = "[" Or CStr(chr) = "]" Then
                        Result = False
                        Exit For
                    End If
                Next
            End If
        End If

        Return Result

    End Function

    ''' <summary>
    ''' Compares the name with each sheet name in upper case, because Excel treats names that differ
    ''' only in case as the same name; the search stops at the first match.
    ''' </summary>
    Private Shared Function WSNameExists(ByVal wb As MsExcel.Workbook, ByVal wsName As String) As Boolean
        Dim result As Boolean = False
        Dim theWS As MsExcel.Worksheet
        Dim i As Integer

        For i = 1 To wb.Worksheets.Count
            theWS = wb.Worksheets.Item(i)
            If wsName.ToUpper = theWS.Name.ToUpper Then
                result = True
                Exit For
            End If
        Next

        Return result
    End Function

    ''' <summary>
    ''' Same case-insensitive search over the sheets of an old interop workbook.
    ''' </summary>
    Private Shared Function WSNameExists(ByVal wb As OldExcel.Workbook, ByVal wsName As String) As Boolean
        Dim result As Boolean = False
        Dim theWS As OldExcel.Worksheet
        Dim i As Integer

        For i = 1 To wb.Worksheets.Count
            theWS = wb.Worksheets.Item(i)
            If wsName.ToUpper = theWS.Name.ToUpper Then
                result = True
                Exit For
            End If
        Next

        Return result
    End Function

    ''' <summary>
    ''' Deletes every worksheet except the layout, contents and index sheets and the "Product Name"
    ''' sheet, comparing names without regard to case. Names are collected in a first pass, and each
    ''' one is found again just before it is deleted, because deleting while walking by index would
    ''' shift the indexes of the later sheets.
    ''' </summary>
    Public Shared Function DeleteTheOthersPermanently(ByRef wb As MsExcel.Workbook) As Boolean
        Try

            Dim theWS As MsExcel.Worksheet
            Dim wsNameArray As New ArrayList
            Dim idx, jdx As Integer

            For idx = 1 To wb.Worksheets.Count
                theWS = CType(wb.Worksheets.Item(idx), MsExcel.Worksheet)

                ' String.Compare with ignoreCase True returns 0 for a name that matches a kept
                ' name in any casing, so such a sheet is left out of the delete list.
                If (String.Compare(theWS.Name, _defaultSheet1Name, True) <> 0) And _
                    (String.Compare(theWS.Name, _tocSheetName, True) <> 0) And _
                        (String.Compare(theWS.Name, _indexTableSheetName, True) <> 0) And _
                            (String.Compare(theWS.Name, "Product Name", True) <> 0) Then

                    wsNameArray.Add(theWS.Name)

                End If

            Next

            ' Turning alerts off stops Excel from asking the user to confirm each Delete; the
            ' setting is still off when the method returns.
            wb.Application.DisplayAlerts = False

            For idx = 0 To wsNameArray.Count - 1
                ' The scan restarts from index 1 for each name, so it always uses the indexes as
                ' they are after the earlier deletions.
                For jdx = 1 To wb.Worksheets.Count
                    theWS = CType(wb.Worksheets.Item(jdx), MsExcel.Worksheet)

                    If String.Compare(CStr(wsNameArray.Item(idx)), theWS.Name, True) = 0 Then
                        theWS.Delete()
                        ' Leaving the scan right after the delete keeps the loop from reading
                        ' indexes and a Count that the delete has just changed.
                        Exit For
                    End If

                Next
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DeleteTheOthersPermanently", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Overload for the old interop workbook, with the same kept names, the same two passes and
    ''' alerts turned off.
    ''' </summary>
    Public Shared Function DeleteTheOthersPermanently(ByRef wb9 As OldExcel.Workbook) As Boolean
        Try

            Dim theWS9 As OldExcel.Worksheet
            Dim wsNameArray9 As New ArrayList
            Dim idx9, jdx9 As Integer

            For idx9 = 1 To wb9.Worksheets.Count
                theWS9 = CType(wb9.Worksheets.Item(idx9), OldExcel.Worksheet)

                If (String.Compare(theWS9.Name, _defaultSheet1Name, True) <> 0) And _
                    (String.Compare(theWS9.Name, _tocSheetName, True) <> 0) And _
                        (String.Compare(theWS9.Name, _indexTableSheetName, True) <> 0) And _
                            (String.Compare(theWS9.Name, "Product Name", True) <> 0) Then

                    wsNameArray9.Add(theWS9.Name)

                End If

            Next

            wb9.Application.DisplayAlerts = False

            For idx9 = 0 To wsNameArray9.Count - 1
                For jdx9 = 1 To wb9.Worksheets.Count
                    theWS9 = CType(wb9.Worksheets.Item(jdx9), OldExcel.Worksheet)

                    If String.Compare(CStr(wsNameArray9.Item(idx9)), theWS9.Name, True) = 0 Then
                        theWS9.Delete()
                        Exit For
                    End If

                Next
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DeleteTheOthersPermanently", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Opens each of the four embedded Word documents in index order (banner, warning, footer,
    ''' policy title) and removes the spacing around their paragraphs. It saves each one as an RTF
    ''' file with a new GUID name in the user's temp folder, closes it and adds its path to
    ''' filePathArr. filePathArr must already be a list, and paths added before an error stay in it
    ''' when False is returned.
    ''' </summary>
    Public Shared Function ExtractWordDocToFile(ByVal wordApp As MsWord.Application, ByVal ws As MsExcel.Worksheet, _
                                                ByRef filePathArr As ArrayList) As Boolean
        Dim wdOLEObj As MsExcel.OLEObject
        Dim wdDoc As MsWord.Document = Nothing
        Dim fileName As String

        Try

            ' Find the Banner Word doc
            wdOLEObj = CType(ws.OLEObjects(1), MsExcel.OLEObject)
            ' The open verb starts the object in Word, so Object on the next line returns a Word
            ' Document that can be selected and saved.
            wdOLEObj.Verb(MsExcel.XlOLEVerb.xlVerbOpen)
            wdDoc = CType(wdOLEObj.Object, MsWord.Document)
            ' The Application is taken from the document so that the formatting below acts on the
            ' Selection of the Word instance that holds it.
            wordApp = wdDoc.Application

            'Select the document
            wdDoc.Select()
            With wordApp.Selection
                ' The whole document was selected first, so these paragraph settings apply to
                ' every paragraph and not only to the one at the cursor.
                .ParagraphFormat.LineSpacingRule = 0
                .ParagraphFormat.SpaceBefore = 0
                .ParagraphFormat.SpaceAfter = 0
            End With

            ' Generate a tmp filename
            Dim guidStr As String = System.Guid.NewGuid.ToString()
            ' A new GUID for each document keeps the temp file names from clashing with each other
            ' or with files from earlier runs.
            fileName = guidStr.ToString()

            ' Save it to the temp folder
            wdDoc.SaveAs(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileName & ".rtf", _
                         MsWord.WdSaveFormat.wdFormatRTF)
            ' Closing after the save leaves the RTF file on disk for the caller to read through
            ' the path added next.
            wdDoc.Close(, , )

            ' Save the filepath to an array
            filePathArr.Add(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileName & ".rtf")

            '' Sheet1 - 2 - Warning
            wdOLEObj = CType(ws.OLEObjects(2), MsExcel.OLEObject)
            wdOLEObj.Verb(MsExcel.XlOLEVerb.xlVerbOpen)
            wdDoc = CType(wdOLEObj.Object, MsWord.Document)
            wordApp = wdDoc.Application

            '' Select the document
            wdDoc.Select()
            With wordApp.Selection
                .ParagraphFormat.LineSpacingRule = 0
                .ParagraphFormat.SpaceBefore = 0
                .ParagraphFormat.SpaceAfter = 0
            End With

            ' Generate a tmp filename
            guidStr = System.Guid.NewGuid.ToString()
            fileName = guidStr.ToString()

            ' Save it to the temp folder
            wdDoc.SaveAs(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileName & ".rtf", _
                         MsWord.WdSaveFormat.wdFormatRTF)
            wdDoc.Close(, , )

            ' Save the filepath to an array
            filePathArr.Add(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileName & ".rtf")

            ''Sheet1 - 3 - Footer
            wdOLEObj = CType(ws.OLEObjects(3), MsExcel.OLEObject)
            wdOLEObj.Verb(MsExcel.XlOLEVerb.xlVerbOpen)
            wdDoc = CType(wdOLEObj.Object, MsWord.Document)
            wordApp = wdDoc.Application

            '' Select the document
            wdDoc.Select()
            With wordApp.Selection
                .ParagraphFormat.LineSpacingRule = 0
                .ParagraphFormat.SpaceBefore = 0
                .ParagraphFormat.SpaceAfter = 0
            End With

            ' Generate a tmp filename
            guidStr = System.Guid.NewGuid.ToString()
            fileName = guidStr.ToString()

            ' Save it to the temp folder
            wdDoc.SaveAs(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileName & ".rtf", _
                         MsWord.WdSaveFormat.wdFormatRTF)
            wdDoc.Close(, , )

            ' Save the filepath to an array
            filePathArr.Add(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileName & ".rtf")

            ' Sheet1 - 4 - Policy Title
            wdOLEObj = CType(ws.OLEObjects(4), MsExcel.OLEObject)
            wdOLEObj.Verb(MsExcel.XlOLEVerb.xlVerbOpen)
            wdDoc = CType(wdOLEObj.Object, MsWord.Document)
            wordApp = wdDoc.Application

            ' Select the document
            wdDoc.Select()
            With wordApp.Selection
                ' Unlike the other three, the policy title gets only its line spacing rule; its
                ' space before and after are left as they were.
                .ParagraphFormat.LineSpacingRule = 0
            End With

            ' Generate a tmp filename
            guidStr = System.Guid.NewGuid.ToString()
            fileName = guidStr.ToString()
            ' Save it to the temp folder
            wdDoc.SaveAs(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileName & ".rtf", _
                         MsWord.WdSaveFormat.wdFormatRTF)
            wdDoc.Close(, , )

            ' Save the filepath to an array
            filePathArr.Add(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileName & ".rtf")

            ' Reached only after all four saves, so True means filePathArr gained four paths in
            ' index order.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ExtractWordDocToFile", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            Return False
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Overload for the old interop types: it saves the four embedded documents, by index 1 to 4,
    ''' to GUID-named RTF files in the temp folder without changing their formatting. The Finally
    ''' block quits the Word instance whether the saves succeed or fail.
    ''' </summary>
    Public Shared Function ExtractWordDocToFile(ByVal wordApp9 As OldWord.Application, ByVal ws9 As OldExcel.Worksheet, _
                                                ByRef filePathArr As ArrayList) As Boolean
        Dim wdOLEObj9 As OldExcel.OLEObject
        Dim wdDoc9 As OldWord.Document = Nothing
        Dim fileName9 As String

        Try

            ' Find the Banner Word doc
            wdOLEObj9 = CType(ws9.OLEObjects(1), OldExcel.OLEObject)
            wdOLEObj9.Verb(OldExcel.XlOLEVerb.xlVerbOpen)
            wdDoc9 = CType(wdOLEObj9.Object, OldWord.Document)
            ' Each document's Application replaces wordApp9, so the Finally block quits the Word
            ' instance that hosted the last document opened.
            wordApp9 = wdDoc9.Application

            ' Generate a tmp filename
            Dim guidStr9 As String = System.Guid.NewGuid.ToString()
            fileName9 = guidStr9.ToString()
            ' Save it to the temp folder
            wdDoc9.SaveAs(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileName9 & ".rtf", _
                         OldWord.WdSaveFormat.wdFormatRTF)
            wdDoc9.Close(, , )

            ' Save the filepath to an array
            filePathArr.Add(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileName9 & ".rtf")

            ' Sheet1 - Policy Title 
            wdOLEObj9 = CType(ws9.OLEObjects(2), OldExcel.OLEObject)
            wdOLEObj9.Verb(OldExcel.XlOLEVerb.xlVerbOpen)
            wdDoc9 = CType(wdOLEObj9.Object, OldWord.Document)
            wordApp9 = wdDoc9.Application

            ' Generate a tmp filename
            guidStr9 = System.Guid.NewGuid.ToString()
            fileName9 = guidStr9.ToString()
            ' Save it to the temp folder
            wdDoc9.SaveAs(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileName9 & ".rtf", _
                         OldWord.WdSaveFormat.wdFormatRTF)
            wdDoc9.Close(, , )

            ' Save the filepath to an array
            filePathArr.Add(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileName9 & ".rtf")

            '' Sheet1 - 3 - Header
            wdOLEObj9 = CType(ws9.OLEObjects(3), OldExcel.OLEObject)
            wdOLEObj9.Verb(OldExcel.XlOLEVerb.xlVerbOpen)
            wdDoc9 = CType(wdOLEObj9.Object, OldWord.Document)
            wordApp9 = wdDoc9.Application

            ' Generate a tmp filename
            guidStr9 = System.Guid.NewGuid.ToString()
            fileName9 = guidStr9.ToString()
            ' Save it to the temp folder
            wdDoc9.SaveAs(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileName9 & ".rtf", _
                         OldWord.WdSaveFormat.wdFormatRTF)
            wdDoc9.Close(, , )

            ' Save the filepath to an array
            filePathArr.Add(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileName9 & ".rtf")

            ''Sheet1 - 3 - Footer
            wdOLEObj9 = CType(ws9.OLEObjects(4), OldExcel.OLEObject)
            wdOLEObj9.Verb(OldExcel.XlOLEVerb.xlVerbOpen)
            wdDoc9 = CType(wdOLEObj9.Object, OldWord.Document)
            wordApp9 = wdDoc9.Application

            ' Generate a tmp filename
            guidStr9 = System.Guid.NewGuid.ToString()
            fileName9 = guidStr9.ToString()
            ' Save it to the temp folder
            wdDoc9.SaveAs(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileName9 & ".rtf", _
                         OldWord.WdSaveFormat.wdFormatRTF)
            wdDoc9.Close(, , )

            ' Save the filepath to an array
            filePathArr.Add(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & fileName9 & ".rtf")



            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ExtractWordDocToFile", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            Return False
        Finally
            ' If no document was opened, wordApp9 is still the application passed in, so that
            ' instance is the one quit when it is not Nothing.
            If Not wordApp9 Is Nothing Then
                wordApp9.Quit()
            End If
        End Try
    End Function

#End Region

End Class
