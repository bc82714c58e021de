' Rebuilds saved graphs for the grid from a profile-style settings file, and keeps a saved grid
' layout in step with the view object's columns. GraphFileLoadNew walks sections named "Graph" & k
' & VPTobjGph from k = 1 until one lacks a Selection key. For each section it selects the saved
' cell range in grdView and builds a frmGrapher whose DataSource is this form. It then reads the
' per-graph keys, places the graph in the dashboard or on screen, and calls CreateGalrinorGraph.
' UpdateSharpGridXML rewrites the Column nodes of a layout XML so their keys, order, position
' suffixes and frozen flags follow ViewObj.SEQUELcolumns, while ToolbarShown routes its setter
' through Invoke to ShowToolbar.
Imports OBTARIX.SEQUEL.DataQCom
Imports AxGraphsLib
Imports SEQUEL.Common.Utilities.modUtilities
Imports SEQUEL.TemplateWizard.Framework
Imports SEQUEL.Common.Images
Imports SEQUEL.Common.Utilities
Imports SEQUEL.Data.DrillDown
Imports SEQUEL.Data
Imports SEQUEL.WizardFramework

Partial Public Class frmViewer
    Inherits System.Windows.Forms.Form
    Implements SEQUEL.Data.DrillDown.IRegroupGrid, IFrmViewer, IGraphDataSource

#Region "IGraphDataSource"

    ''' <summary>
    ''' Returns k - 1, the number of Graph sections walked, which counts sections skipped through L3
    ''' as well as those drawn. Each Selection value has the form
    ''' startRow|startCol|rowCount|lastCol; traced below, "5|2|10|3" selects row 5 in grid column 3
    ''' for 10 rows and ends with colNum = 2.
    ''' </summary>
    Private Function GraphFileLoadNew() As Short
        ' Short routine that just determines the number of graphs & summaries that 
        ' need to be displayed for this grid & loops through calling
        ' CreateGalrinorGraph
        ' NOTE: Only column sort information is retrieved from file here the
        ' rest is obtained by CreateGalrinorGraph

        Dim rx As DataRangeStruct

        Dim k, keyRslt, j, colNum As Short
        Dim intTmp As Short
        Dim selCol, recCnt, selRow As Integer

        Dim saveFilePath As String = ""
        Dim tmpStr As String = ""
        Dim tmpStr1 As String = ""
        Dim tmpStr2 As String = ""
        Dim tmp1, tmp2, tmp3, tmp4 As String
        Dim shwTlbr As String
        Dim gph As frmGrapher
        Dim initNum As Short
        Dim shwBack As String = ""


        ' Any runtime error from here on jumps to L3, which reports the failing graph and resumes
        ' at nextgraph, so one bad section does not stop the later ones from loading.
        On Error GoTo L3

        ' While the show timer runs, a 1 ms pause and a message pump let pending UI work finish
        ' before graphs are built; the same timer also holds back showGraph further down.
        If tmrShowMe.Enabled Then
            Sleep(1)
            Application.DoEvents()
        End If

        ' Names already ending in .GSP (upper case, compared exactly) are read in place; anything
        ' else is copied to a fresh temp GSP file, which is deleted after the loop because
        ' saveFilePath then differs from galrinorFileName.
        If Strings.Right(galrinorFileName, 4) = ".GSP" Then
            saveFilePath = galrinorFileName
        Else
            ' ------------------ Added 9/3/14------------------
            '     Fix for case when between sessions user logs on with a different userid.
            '     Previously got message that the temp file could not be found.
            saveFilePath = CreateTempFile("GSP")
            ' ----------------End Added 7/23/14---------------
            FileCopy(galrinorFileName, saveFilePath)
        End If


        k = 1
        tmpStr = Space(50)
        ' GetPrivateProfileString returns the count of characters copied into the buffer, so 0
        ' means the key is missing and ends the loop; buffers are pre-filled with spaces up to the
        ' size passed.
        keyRslt = GetPrivateProfileString("Graph" & k & VPTobjGph, "Selection", "", tmpStr, _
              50, saveFilePath)

        Do While keyRslt > 0
            initNum = CShort(0) ' Flag to see whether a new graph, or initial graph
            shwBack = ""
            ' With more than one saved file listed, the list is grown to index k when short; an
            ' image file at k - 1 becomes the background passed as shwBack, otherwise that entry
            ' moves up to k and its old slot is blanked. Either way k - 1 is within bounds, so
            ' initNum becomes 2 for every graph in this case.
            If safeUbound(ParseParameters.saveFileList) > 0 Then
                ' Check if new grdView being called in with new file list (-1 to compensate
                ' for original saveFile (0)), but user only wants one GALRINOR doc, because
                ' doing so could cause problems later.
                If UBound(ParseParameters.saveFileList) < k Then
                    ReDim Preserve ParseParameters.saveFileList(k)
                    tmpStr2 = UCase$(Strings.Right("    " & ParseParameters.saveFileList(k - 1), 4))
                    If tmpStr2 = ".BMP" Or tmpStr2 = ".JPG" Or tmpStr2 = ".WMF" Or _
                      tmpStr2 = ".PNG" Then
                        shwBack = ParseParameters.saveFileList(k - 1)
                    Else
                        ParseParameters.saveFileList(k) = ParseParameters.saveFileList(k - 1)
                        ParseParameters.saveFileList(k - 1) = ""
                    End If
                End If
                If (k - 1) <= UBound(ParseParameters.saveFileList) Then
                    initNum = 2 ' if files are sent to save location Then set to don't show graph
                End If

            End If
            ' Printing overrides the saved-file choice with initNum 1; only initNum 0 lets the
            ' graph be shown below.
            If PrintVPTobjects Then
                initNum = CShort(1)
            End If

            ' Trims the buffer to the returned length so the space padding stays out of the
            ' numeric parses.
            tmpStr = Strings.Left(tmpStr, keyRslt)

            intTmp = InStr(tmpStr, "|")

            recCnt = CInt(Mid(tmpStr, 1, intTmp - 1))
            ' Pulls more records until RecordCnt exceeds recCnt plus the first delimiter position,
            ' or every record is in, so the start row exists before it is selected.
            Do While recCnt + intTmp > RecordCnt And Not AllRecordsRetrieved
                GetRecords(False, True, False)
            Loop
            ' Compare recCnt exists (since adding intTmp may exceed RecordCnt Then if
            ' a certain % of RecordCnt is reached get more records
            ' also if reach # of records sent only then get more (throughout function)


            j = CShort(intTmp + 1)

            intTmp = InStr(Mid(tmpStr, j), "|")

            colNum = CShort(Mid(tmpStr, j, intTmp - 1)) ' colNum is column selected with This process (sort)

            ' The grid column is one past the saved column number: for "5|2|10|3", selRow = 5 and
            ' selCol = 3. grdView.Col is set here because the width calculation below subtracts
            ' it.
            selRow = recCnt
            grdView.Row = selRow
            selCol = colNum + 1
            grdView.Col = selCol

            j = j + intTmp

            intTmp = InStr(Mid(tmpStr, j), "|")

            recCnt = CInt(Mid(tmpStr, j, intTmp - 1))
            ' Row counts outside 1 to 50 are special: -1 or anything above 50 first fetches
            ' records with the first argument True, then a count below 1 is made relative to the
            ' grid, so -1 with 200 rows gives 199 and 0 gives 200.
            If recCnt < 1 Or recCnt > 50 Then
                If recCnt = -1 Or recCnt > 50 Then
                    GetRecords(True, True, False)
                End If

                If recCnt < 1 Then
                    recCnt = recCnt + grdView.RowCount

                End If
            End If
            j = j + intTmp
            ' since values are stored in max length fields,
            ' affix is to make sure no decimals are in visual values


            colNum = CShort(Mid(tmpStr, j) + 1)

            ' The last field is converted before the 1 is added, so "3" gives 4 as the ending
            ' column. Clearing old ranges first means GetSelectedDataRange sees only this graph's
            ' block.
            grdView.Selection.Ranges.RemoveAll()

            grdView.Selection.Ranges.Add(0, selCol, selRow, colNum, recCnt)

            ' Turns the ending column into a width, 4 - 3 + 1 = 2 for the example; only a width
            ' above 1 lets RowOrder be read later.
            colNum = CShort(colNum - grdView.Col + 1)

            gph = New frmGrapher
            tmp1 = "Graph" & k & VPTobjGph
            tmp2 = "ShowBorder"
            tmpStr2 = ""
            ' A two-character buffer returns at most one character, so only the first letter of
            ' each flag is compared; a ShowBorder of N hides the border, and a missing or other
            ' value keeps the default.
            keyRslt = GetPrivateProfileString(tmp1, tmp2, tmpStr2, tmpStr, 2, saveFilePath)
            If keyRslt > 0 Then
                tmpStr = UCase(Strings.Left(tmpStr, keyRslt))
                If tmpStr = "N" Then
                    gph.BorderShown = False
                    gph.Graph1.BorderStyle = 0
                End If
            End If
            ' GetSelectedDataRange reads the range added above, so the selection must still be in
            ' place when the graph's data is taken here.
            AddToGraphList(gph)


            rx = GetSelectedDataRange()


            ' Pointing DataSource at this form lets the graph reach back through the
            ' IGraphDataSource members, such as SEQUELobject.
            gph.DataSource = Me
            gph.DataSourceRange = rx
            gph.GraphData = GetGraphData(rx)

            tmpStr = Space(30)
            tmpStr2 = "Dashboard"

            tmp2 = "Location"
            tmpStr1 = ""
            ' A Location key in the Dashboard section makes each graph join tmpClassicDashboard at
            ' its saved Order; an empty Order makes the CShort conversion fail and sends control
            ' to L3.
            keyRslt = GetPrivateProfileString(tmpStr2, tmp2, tmpStr1, tmpStr, 30, saveFilePath)
            If keyRslt > 0 Then
                tmpStr = Space(5)
                tmp1 = "Graph" & k & VPTobjGph
                tmpStr2 = "Order"
                tmpStr1 = ""
                keyRslt = GetPrivateProfileString(tmp1, tmpStr2, tmpStr1, tmpStr, 5, saveFilePath)

                Dim windOrder As Short = CShort(Strings.Left(tmpStr, keyRslt))
                tmpClassicDashboard.addObject(gph, gph.Handle.ToInt32, "Graph" & k & VPTobjGph, windOrder, 0)
                gph.inDashboard = True
                gph.tmpDashboard = tmpClassicDashboard
            End If

            tmpStr = Space(50)
            tmpStr2 = "Graph" & k & VPTobjGph
            tmpStr1 = "Location"
            tmp3 = ""
            'if ever change default below then needs to change in GetLocation in frmDataUtility
            keyRslt = GetPrivateProfileString(tmpStr2, tmpStr1, tmp3, tmpStr, 50, saveFilePath)
            'if ever change default above then needs to change in GetLocation in frmDataUtility
            shwTlbr = Strings.Left(tmpStr, keyRslt) ' Location on aframe VB used shwtlbr to hold Location (top,left)

            ' The saved Location text is passed unchanged to the dashboard or to SetWindowLoc, an
            ' empty string when the key is absent.
            If gph.inDashboard Then
                tmpClassicDashboard.SetWindowLoc(gph.Handle, shwTlbr)
            Else
                SetWindowLoc(gph, shwTlbr, "n/a")
            End If


            With gph.Graph1
                .GraphName = "Graph" & k & VPTobjGph
                .GraphFile = saveFilePath
                ' A graph is shown now only when initNum is 0 and the show timer is off.
                If initNum = CShort(0) AndAlso (Not Me.tmrShowMe.Enabled) Then
                    'Only display if it's a newly isnerted graph
                    gph.showGraph()
                    gph.Graph1.MousePointer = 0
                End If
                .DrawMode = 9
                .RandomData = 0

                ' UseSavedTitle, UseSavedLegends and UseSavedLabels only ever switch their flag
                ' on, matching Y in either case, whereas PieLabelWithLegend is set both ways, so
                ' any value other than Y turns it off.
                tmpStr1 = Space(2)
                tmpStr = "Graph" & k & VPTobjGph
                tmp4 = "UseSavedTitle"
                tmp3 = ""
                keyRslt = GetPrivateProfileString(tmpStr, tmp4, tmp3, tmpStr1, 2, saveFilePath)

                If StrComp(Strings.Left(tmpStr1, 1), "Y", vbTextCompare) = 0 Then
                    gph.useSavedTitle = True
                End If

                tmpStr1 = Space(2)
                tmpStr = "Graph" & k & VPTobjGph
                tmp4 = "PieLabelWithLegend"
                tmp3 = ""
                keyRslt = GetPrivateProfileString(tmpStr, tmp4, tmp3, tmpStr1, 2, saveFilePath)

                If StrComp(Strings.Left(tmpStr1, 1), "Y", vbTextCompare) <> 0 Then
                    gph.PieLabelWithLegend = False
                Else
                    gph.PieLabelWithLegend = True
                End If


                tmpStr1 = Space(2)
                tmpStr = "Graph" & k & VPTobjGph
                tmp4 = "ExtraData"
                tmp3 = ""
                keyRslt = GetPrivateProfileString(tmpStr, tmp4, tmp3, tmpStr1, 2, saveFilePath)
                ' Only a leading 1 in ExtraData sets PieExploded.
                If StrComp(Strings.Left(tmpStr1, 1), "1", vbTextCompare) = 0 Then
                    gph.PieExploded = True
                End If

                tmpStr1 = Space(2)
                tmpStr = "Graph" & k & VPTobjGph
                tmp4 = "UseSavedLegends"
                tmp3 = ""
                keyRslt = GetPrivateProfileString(tmpStr, tmp4, tmp3, tmpStr1, 2, saveFilePath)
                DebugPrint("frmViewer_GraphFileLoad: UseSavedLegends=" & Strings.Left(tmpStr1, 1))

                If StrComp(Strings.Left(tmpStr1, 1), "Y", vbTextCompare) = 0 Then
                    gph.useSavedLegends = True
                End If


                tmpStr1 = Space(2)
                tmpStr = "Graph" & k & VPTobjGph
                tmp4 = "UseSavedLabels"
                tmp3 = ""
                keyRslt = GetPrivateProfileString(tmpStr, tmp4, tmp3, tmpStr1, 2, saveFilePath)
                DebugPrint("frmViewer_GraphFileLoad: UseSavedLabels=" & Strings.Left(tmpStr1, 1))

                If StrComp(Strings.Left(tmpStr1, 1), "Y", vbTextCompare) = 0 Then
                    gph.useSavedLabels = True
                End If

                ' Resetting the buffer keeps a leftover UseSavedLabels value out of the RowOrder
                ' test. RowOrder defaults to 1, so only an explicit 0 switches the series to
                ' column order.
                tmpStr1 = "  "
                If colNum > 1 Then ' Determine if column sorted, otherwise no sense in getting RowOrder
                    tmp1 = "Graph" & k & VPTobjGph
                    tmp2 = "RowOrder"
                    tmp3 = "1"
                    keyRslt = GetPrivateProfileString(tmp1, tmp2, tmp3, tmpStr1, 2, saveFilePath)
                    If Strings.Left(tmpStr1, 1) = "0" Then
                        gph.SeriesOrder = frmGrapher.SeriesOrderEnum.Column
                    End If
                End If
                '--------------- Added 9/10/14 -------------
                tmp1 = "Graph" & k & VPTobjGph
                tmp2 = "ShowToolbar"
                tmp3 = ""
                keyRslt = GetPrivateProfileString(tmp1, tmp2, tmp3, tmpStr1, 2, saveFilePath)
                ' The graph's toolbar is only turned off, by a leading N; when the key is absent
                ' keyRslt is 0 and the graph keeps its default.
                If keyRslt > 0 Then
                    tmpStr1 = UCase$(Strings.Left(tmpStr1, keyRslt))
                    If tmpStr1 = "N" Then gph.ToolbarShown = False
                End If

                '--------------- End Added 9/10/14-------------
                gph.CreateGalrinorGraph(initNum, shwBack)

            End With

' Shared resume point for the normal path and the L3 handler; the next section's Selection decides
' whether the loop goes on.
nextgraph:
            k = k + 1
            tmpStr = Space(50)
            tmp1 = "Graph" & k & VPTobjGph
            tmp2 = "Selection"
            tmp3 = ""
            keyRslt = GetPrivateProfileString(tmp1, tmp2, tmp3, tmpStr, 50, saveFilePath)
        Loop

        ' Clears the last graph's selection so the grid is not left with a highlighted block.
        grdView.Selection.Ranges.RemoveAll()
        If saveFilePath <> galrinorFileName Then DeleteFile(saveFilePath)
        GraphFileLoadNew = k - 1

        Exit Function

L3:
        ' Reports k, recCnt and colNum + 1 as they stood when the error hit, which may be from a
        ' partly parsed section, then appends the error number, source and text.
        tmp1 = String.Format("Graph #{0} cannot be displayed. Row {1}, column {2} does not exist.", k, recCnt, colNum + 1)
        If Err.Number <> 0 Then
            tmp1 += $"{vbCrLf}Error # {Err.Number} was generated by {Err.Source}{vbCrLf}{Err.Description}"
        End If
        safeMsgBox(tmp1, MsgBoxStyle.Exclamation, My.Application.Info.Title, Nothing, Nothing, modCommon.Enum_msgType.ErrorMsg)

        Resume nextgraph
    End Function

    ''' <summary>
    ''' Gives graphs the view object behind this grid, tmpViewObj.
    ''' </summary>
    Public ReadOnly Property SEQUELobject() As SEQUELobject Implements IGraphDataSource.SEQUELobject
        Get
            Return Me.tmpViewObj
        End Get


    End Property
#End Region

#Region "IFrmViewer"

    ''' <summary>
    ''' Maps straight to the form's Visible.
    ''' </summary>
    Public Property IsVisible() As Boolean Implements IGraphDataSource.IsVisible
        Get
            Return MyBase.Visible
        End Get

        Set(ByVal value As Boolean)
            MyBase.Visible = value

        End Set
    End Property

    ''' <summary>
    ''' Backed by mvarHideDataViewInDashboard.
    ''' </summary>
    Public Property HideDataViewInDashboard As Boolean Implements IGraphDataSource.HideDataViewInDashboard
        Get
            Return mvarHideDataViewInDashboard
        End Get
        Set(value As Boolean)
            mvarHideDataViewInDashboard = value
        End Set
    End Property

    ''' <summary>
    ''' Matches layout Column nodes to ViewObj.SEQUELcolumns by the key ColumnDisplayName &amp;
    ''' ColumnName, and may set GridFrozen or GridAutoSizeCol on those columns. On any exception the
    ''' original StyleXML is returned, but changes already made to ViewObj remain.
    ''' </summary>
    Private Function UpdateSharpGridXML(StyleXML As String, ByRef ViewObj As SEQUELobject) As String
        DebugPrint("UpdateSharpGridXML")

        Dim ResultXML As String = StyleXML

        Dim XmlDoc As New Xml.XmlDocument()

        Try
            ' Loads the text through a UTF-8 byte stream.
            Dim stringReader As New System.IO.StreamReader(New System.IO.MemoryStream(New System.Text.UTF8Encoding().GetBytes(StyleXML)))
            XmlDoc.Load(stringReader)

            Dim ColumnList As Xml.XmlNodeList = XmlDoc.SelectNodes("/SharpGridLayout/Layouts/Layout/Columns/Column")
            Dim ColumnNode As Xml.XmlNode
            Dim SelectSg As SEQUELcolumn
            Dim ColumnIdx As Int32
            Dim ColFieldName As String


            '   Check for layout changes
            Dim ChangesSkip As Boolean = False

            If ViewObj.SEQUELcolumns.count = (ColumnList.Count - 1) Then
                For ColumnIdx = 1 To ViewObj.SEQUELcolumns.count
                    SelectSg = ViewObj.SEQUELcolumns(ColumnIdx)
                    ColFieldName = SelectSg.ColumnDisplayName & SelectSg.ColumnName
                    Dim ColKey As String = ColumnList.Item(ColumnIdx).Attributes("key").InnerText

                    If ColFieldName <> ColKey Then
                        ChangesSkip = False
                        Exit For
                    End If
                Next
            End If
            If ChangesSkip Then Return StyleXML

            ColumnList = XmlDoc.SelectNodes("/SharpGridLayout/Layouts/Layout/Columns/Column")
            ' The first Column node is captured as the template cloned for columns missing from
            ' the layout, before any node is moved or removed.
            Dim TemplateColumn As Xml.XmlNode = XmlDoc.SelectNodes("/SharpGridLayout/Layouts/Layout/Columns/Column").Item(0)

            ' Remove all columns that are missing in the grid object

            Dim FrozenCount As Integer = 0
            Dim Deleted As Boolean = False
            ' First pass: the Col0 node is always kept; any other node whose key matches no column
            ' is removed, and each matching node whose child 10 holds 1 is counted into
            ' FrozenCount.
            For Each ColumnNode In ColumnList


                Dim ColKey As String = ColumnNode.Attributes("key").InnerText
                If ColKey <> "Col0" Then
                    Deleted = False
                    For ColumnIdx = 1 To ViewObj.SEQUELcolumns.count
                        SelectSg = ViewObj.SEQUELcolumns(ColumnIdx)
                        ColFieldName = SelectSg.ColumnDisplayName & SelectSg.ColumnName

                        If ColFieldName = ColKey Then
                            Deleted = True
                            If ColumnNode.ChildNodes(10).Attributes("value").Value = "1" Then
                                FrozenCount += 1
                            End If
                            Exit For
                        End If
                    Next

                    '   Remove Column from XML documentation
                    If Not Deleted Then
                        ColumnNode.ParentNode.RemoveChild(ColumnNode)
                    End If
                End If


            Next

            '   Update Colum keys.  Force unfrozen and show in XML documentation.  Grid Object will take care of this
            Dim UpdatePos As Boolean = False
            ' Second pass, columns in order. The first FrozenCount columns are marked frozen, so
            ' the count carries over but the frozen set becomes the leading columns. If the node
            ' at the column's position already has its key, it stays; a node with that key found
            ' elsewhere is moved after the previous node; otherwise a template clone with the new
            ' key, value key.(idx - 1) and auto-size on is inserted.
            For ColumnIdx = 1 To ViewObj.SEQUELcolumns.count
                SelectSg = ViewObj.SEQUELcolumns(ColumnIdx)
                ColFieldName = SelectSg.ColumnDisplayName & SelectSg.ColumnName
                If ColumnIdx <= FrozenCount Then SelectSg.GridFrozen = True

                ' The list is queried again on each pass because earlier moves and inserts shift
                ' the positions.
                Dim ColumnCollectionBefore As Xml.XmlNodeList = XmlDoc.SelectNodes("/SharpGridLayout/Layouts/Layout/Columns/Column")
                Dim TargetColumn As Xml.XmlNode = ColumnCollectionBefore.Item(ColumnIdx - 1)
                Dim ColumnNodeReference As Xml.XmlNode = ColumnCollectionBefore.Item(ColumnIdx)

                UpdatePos = False


                '   Sorry, these should be created above in the match up process.  No columns should be left out.

                If Not (ColumnNodeReference Is Nothing) Then
                    If ColFieldName = ColumnNodeReference.Attributes("key").InnerText Then
                        UpdatePos = True
                    Else
                        For Each ColumnNode In ColumnList

                            Dim ColKey As String = ColumnNode.Attributes("key").InnerText

                            If ColFieldName = ColKey Then
                                TargetColumn.ParentNode.InsertAfter(ColumnNode, TargetColumn)

                                UpdatePos = True
                                Exit For
                            End If
                        Next
                    End If
                End If

                If UpdatePos Then
                    ColumnNodeReference.ChildNodes(0).Attributes("value").Value = ColFieldName & "." & (ColumnIdx - 1)
                Else
                    Dim WorkColumn As Xml.XmlNode = TargetColumn.ParentNode.InsertAfter(TemplateColumn.Clone, TargetColumn)
                    WorkColumn.Attributes("key").Value = ColFieldName

                    WorkColumn.ChildNodes(0).Attributes("value").Value = ColFieldName & "." & (ColumnIdx - 1)
                    SelectSg.GridAutoSizeCol = True
                End If

            Next



            ' Third pass renumbers: the text up to and including the last dot is kept and the
            ' running index appended, so Qty.5 as the first keyed node becomes Qty.0, and a value
            ' with no dot becomes just the index. Nodes with an empty value are skipped and not
            ' counted.
            ColumnList = XmlDoc.SelectNodes("/SharpGridLayout/Layouts/Layout/Columns/Column")
            Dim ColumnKey As String = ""
            Dim rowIdx As Integer = 0

            For Each ColumnNode In ColumnList
                ColumnKey = ColumnNode.ChildNodes(0).Attributes("value").Value

                If ColumnKey <> "" Then
                    ColumnKey = ColumnKey.Substring(0, InStrRev(ColumnKey, ".")) & rowIdx

                    ColumnNode.ChildNodes(0).Attributes("value").Value = ColumnKey
                    ' rowIdx is raised before the lookup because SEQUELcolumns is indexed from 1,
                    ' so the first keyed node reads column 1's GridFrozen to write 1 or 0 into
                    ' child 10, and child 18 is cleared either way.
                    rowIdx += 1

                    '   Set Column Frozen
                    If ViewObj.SEQUELcolumns.item(rowIdx).GridFrozen Then
                        ColumnNode.ChildNodes(10).Attributes("value").Value = "1"
                        ColumnNode.ChildNodes(18).Attributes(0).InnerText = ""

                    Else
                        ColumnNode.ChildNodes(10).Attributes("value").Value = "0"
                        ColumnNode.ChildNodes(18).Attributes(0).InnerText = ""
                    End If

                End If


            Next

            ' Only a run that gets this far replaces the returned text; otherwise ResultXML still
            ' holds StyleXML.
            ResultXML = XmlDoc.InnerXml

        Catch ex As Exception
            DebugPrint("Error in UpdateSharpGridXML")
            DebugPrint(ex.Message)

        End Try


        Return ResultXML
    End Function

#End Region


    Public Property BorderShown As Boolean
        Get
            Return mvarBorderShown
        End Get
        Set(value As Boolean)
            mvarBorderShown = value
        End Set
    End Property

    Public Property ToolbarShown As Boolean
        Get
            ' ShowToolbar sets MainMenu1 and ToolStrip1 together, so the menu's state stands for
            ' both.
            Return MainMenu1.Visible
        End Get
        Set(value As Boolean)
            ' Goes through Invoke so the controls change on the thread that owns the form, and the
            ' setter waits until that is done.
            Me.Invoke(New ShowToolbarDelegate(AddressOf ShowToolbar), value)

        End Set
    End Property
    ''' <summary>
    ''' Shows or hides the tool strip and menu together and repaints; any failure is only logged.
    ''' </summary>
    Private Sub ShowToolbar(visible As Boolean)
        Try
            ToolStrip1.Visible = visible
            MainMenu1.Visible = visible

            Me.Refresh()
        Catch ex As Exception
            DebugPrint("Error in ShowToolbar")
            DebugPrint(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a frmSubtotals form for this viewer and its view object, tmpViewObj.
    ''' </summary>
    Private Sub DebugToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles miDebug.Click
        Dim frmTest As New frmSubtotals, f As Form = Me
        frmTest.ShowForm(f, tmpViewObj)
    End Sub

End Class
