''' <summary>
''' Loads, edits and saves the PDF overlay text of a view object: document properties, page size and
''' a list of positioned images. The text passes through the module-level imagedata. ParsePDFData
''' reads it into an OVL_DATA record, and BuildOverlayString writes a record back into it.
''' GetInputData must run first: it parses the object's text into PDFInput, fills the form, and
''' copies the result into PDFOutput as the editing copy. ShowOverlay rebuilds the text from the
''' form, hands it to an external overlay editor and re-parses what comes back. finalizePDFOverlay
''' stores new text on the object only when PDFOutput differs from PDFInput, then clears pPDFFlag so
''' the next GetInputData reloads.
''' </summary>
Module modPDFOverlay
    ''' <summary>
    ''' Overlay text shared by the parse and build routines. ParsePDFData reads it and
    ''' BuildOverlayString overwrites it; GetInputData and ShowOverlay load it from the object or
    ''' the editor before parsing.
    ''' </summary>
    Public imagedata As String
    ''' <summary>
    ''' Unit factor set by chgUoM: 2.54 for centimeters, 1 for inches. It keeps its previous value
    ''' when the overlay text gives no unit.
    ''' </summary>
    Public piUoM As Single
    Public piMeasure As String
    ''' <summary>
    ''' Short unit code set by chgUoM, C or I.
    ''' </summary>
    Public newUoM As String
    ''' <summary>
    ''' True while the form holds loaded overlay data. GetInputData skips reloading while it is set,
    ''' and finalizePDFOverlay clears it.
    ''' </summary>
    Public pPDFFlag As Boolean
    ''' <summary>
    ''' Overlay as loaded from the object, kept as the baseline that CheckOverlayChange compares
    ''' against.
    ''' </summary>
    Public PDFInput As OVL_DATA
    ''' <summary>
    ''' Editing copy that the form and the overlay editor update and that is written back on save.
    ''' </summary>
    Public PDFOutput As OVL_DATA

    ''' <summary>
    ''' Copies the form's property boxes and page size into PDFOutput, trimming each. It also makes
    ''' sure PDFOutput.offset exists so that BuildOverlayString and CheckOverlayChange can take its
    ''' bound.
    ''' </summary>
    Public Sub BuildPDFOutput(ByRef txtPDF0 As Windows.Forms.TextBox,
                               ByRef txtPDF1 As Windows.Forms.TextBox,
                               ByRef txtPDF2 As Windows.Forms.TextBox,
                               ByRef txtPDF3 As Windows.Forms.TextBox,
                               ByRef txtPDF4 As Windows.Forms.TextBox,
                               ByRef txtPDF5 As Windows.Forms.TextBox,
                               ByRef txtPDF6 As Windows.Forms.TextBox,
                               ByRef cboPagesize As ComboBox)

        ' Errors while reading the controls are skipped, so the remaining fields are still copied.
        On Error Resume Next

        With PDFOutput
            .Title = Trim(txtPDF0.Text)
            .subject = Trim(txtPDF1.Text)
            .author = Trim(txtPDF2.Text)
            .creator = Trim(txtPDF3.Text)
            .keywords = Trim(txtPDF4.Text)
            .ownerpwd = Trim(txtPDF5.Text)
            .userpwd = Trim(txtPDF6.Text)
            .pagesize = Trim(cboPagesize.Text)

            On Error GoTo L0
            Dim lX As Integer
            ' UBound raises when the array was never dimensioned, and the handler then gives it
            ' the single placeholder slot. An existing image list is left as it is.
            lX = UBound(.offset)

            On Error GoTo 0
            Exit Sub
L0:
            ReDim .offset(0)
        End With
    End Sub

    ''' <summary>
    ''' Returns True as soon as any property, the page size, the unit or the image list differs
    ''' between PDFInput and PDFOutput. Images are compared slot by slot from 0, so a reordered list
    ''' counts as a change.
    ''' </summary>
    Public Function CheckOverlayChange() As Boolean

        If PDFInput.Title <> PDFOutput.Title Or PDFInput.subject <> PDFOutput.subject Or PDFInput.author <> PDFOutput.author Or PDFInput.creator <> PDFOutput.creator Or
        PDFInput.keywords <> PDFOutput.keywords Or PDFInput.ownerpwd <> PDFOutput.ownerpwd Or PDFInput.userpwd <> PDFOutput.userpwd Or PDFInput.overlayUOM <> PDFOutput.overlayUOM Or
        PDFInput.pagesize <> PDFOutput.pagesize Then Return True

        ' Comparing the bounds first keeps the loop below inside both arrays.
        If UBound(PDFInput.offset) <> UBound(PDFOutput.offset) Then Return True

        Dim i As Short
        With PDFOutput
            For i = 0 To UBound(.offset)
                If PDFOutput.offset(i).Name <> PDFInput.offset(i).Name Or PDFOutput.offset(i).Path <> PDFInput.offset(i).Path Or
                PDFOutput.offset(i).Pcent <> PDFInput.offset(i).Pcent Or PDFOutput.offset(i).Top <> PDFInput.offset(i).Top Or
                PDFOutput.offset(i).Left <> PDFInput.offset(i).Left Then Return True
            Next
        End With

        Return False

    End Function

    ''' <summary>
    ''' Builds the overlay text from PDFOutput, the reverse of ParsePDFData: each document property
    ''' that is set as KEYWORD('value') with quotes doubled, PAGESIZE('*size') ((report) is stored
    ''' as *KEEP), and last OVERLAY(unit (('path/name' size top left)...)) when there are images.
    ''' The text is kept in imagedata and returned. bSave is True where the text is stored on the
    ''' object and False where it goes to the overlay editor; the text is the same for both.
    ''' </summary>
    Public Function BuildOverlayString(ByVal bSave As Boolean) As String
        Dim parts As New List(Of String)
        With PDFOutput
            ' Keyword and value alternate, so the loop steps by two and reads the value at i + 1;
            ' empty values are left out entirely.
            Dim props() As String = {"TITLE", .Title, "SUBJECT", .subject, "AUTHOR", .author, "CREATOR", .creator,
                                     "KEYWORDS", .keywords, "OWNERPWD", .ownerpwd, "USERPWD", .userpwd}
            For i As Integer = 0 To props.Length - 1 Step 2
                ' Example: a title of Bob's Report gives TITLE('Bob''s Report'), which
                ' ParsePDFData turns back into Bob's Report.
                If props(i + 1) <> "" Then parts.Add(props(i) & "('" & Replace(props(i + 1), "'", "''") & "')")
            Next
            If .pagesize <> "" Then parts.Add("PAGESIZE('*" & If(.pagesize = "(report)", "KEEP", .pagesize) & "')")
            ' Slot 0 is the placeholder, so the OVERLAY clause appears only when there is at least
            ' one image in slots 1 and up.
            If .offset IsNot Nothing AndAlso UBound(.offset) > 0 Then
                Dim images As String = ""
                For i As Integer = 1 To UBound(.offset)
                    With .offset(i)
                        Dim size As String
                        ' The negative codes map back to the keywords that BldImageData accepts;
                        ' any other value is written as a plain percentage.
                        Select Case .Pcent
                            Case -3
                                size = "*FIT"
                            Case -2
                                size = "*FITLENGTH"
                            Case -1
                                size = "*FITWIDTH"
                            Case Else
                                size = CStr(.Pcent)
                        End Select
                        ' Str puts a leading space before positive numbers, hence Trim. Example:
                        ' Path IMG, Name LOGO.JPG, Pcent 50, Top 2, Left 1 gives ('IMG/LOGO.JPG'
                        ' 50 2 1).
                        images &= "('" & If(.Path = "", "", .Path & "/") & .Name & "' " & size & " " & Trim(Str(.Top)) & " " & Trim(Str(.Left)) & ")"
                    End With
                Next
                ' The closing )) must end the text, because ParsePDFData cuts off the last two
                ' characters before splitting the images. For that reason OVERLAY is added last.
                parts.Add("OVERLAY(" & If(.overlayUOM = "", "*IN", .overlayUOM) & " (" & images & "))")
            End If
        End With
        ' Clauses are separated by single spaces. With nothing set the result is an empty string,
        ' which ParsePDFData reads as all defaults.
        imagedata = String.Join(" ", parts)
        Return imagedata
    End Function

    ''' <summary>
    ''' Accepts the unit in its *CM or *IN form, as a letter, or as 1 or 0, and sets newUoM and
    ''' piUoM; any other value leaves both unchanged. ParsePDFData calls it with the three-character
    ''' unit it reads after OVERLAY(.
    ''' </summary>
    Public Sub chgUoM(ByRef xUoM As String)

        Select Case xUoM
            Case "*CM", "C", "1"
                newUoM = "C"
                piUoM = 2.54           ' conversion to centimeters
            Case "*IN", "I", "0"
                newUoM = "I"
                piUoM = 1               ' conversion to inches
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Saves the form's final values by copying the property boxes and page size into PDFOutput.
    ''' Only if the result differs from PDFInput does it rebuild the overlay text and store it on
    ''' atrViewObj. The image list is not read from the form here; it comes from PDFOutput as
    ''' ShowOverlay last left it.
    ''' </summary>
    Public Sub finalizePDFOverlay(ByRef txtPDF0 As Windows.Forms.TextBox,
                               ByRef txtPDF1 As Windows.Forms.TextBox,
                               ByRef txtPDF2 As Windows.Forms.TextBox,
                               ByRef txtPDF3 As Windows.Forms.TextBox,
                               ByRef txtPDF4 As Windows.Forms.TextBox,
                               ByRef txtPDF5 As Windows.Forms.TextBox,
                               ByRef txtPDF6 As Windows.Forms.TextBox,
                               ByRef cboPagesize As ComboBox,
                               atrViewObj As SEQUEL.Data.SEQUELobject)

        ' move current values to output instance
        With PDFOutput
            .Title = Trim(txtPDF0.Text)
            .subject = Trim(txtPDF1.Text)
            .author = Trim(txtPDF2.Text)
            .creator = Trim(txtPDF3.Text)
            .keywords = Trim(txtPDF4.Text)
            .ownerpwd = Trim(txtPDF5.Text)
            .userpwd = Trim(txtPDF6.Text)
            .pagesize = cboPagesize.Text

        End With


        If CheckOverlayChange() Then
            ' There's been a modification
            ' Regenerate atrViewObj.PDFoverlay
            BuildOverlayString(True)

            atrViewObj.PDFoverlay = imagedata

        End If   ' of there's a change...
        ' Cleared whether or not anything was saved, so the next GetInputData parses the object's
        ' text again.
        pPDFFlag = False

    End Sub


    ''' <summary>
    ''' Returns a readable size for a page-size code listed by LoadPageTypes; for example, A4 gives
    ''' 210 x 297 mm. Any other code gives an empty string.
    ''' </summary>
    Public Function getPageSize(ByRef txtIn As String) As String
        getPageSize = ""
        Select Case txtIn
            Case "(report)"
                getPageSize = "page size depends on report"
            Case "LETTER"
                getPageSize = "8.5 x 11 in."
            Case "LEGAL"
                getPageSize = "8.5 x 14 in."
            Case "11x14"
                getPageSize = "11 x 14 in."
            Case "11x17"
                getPageSize = "11 x 17 in."
            Case "A3"
                getPageSize = "297 x 420 mm."
            Case "A4"
                getPageSize = "210 x 297 mm."
            Case "A5"
                getPageSize = "148 x 210 mm."
            Case "A6"
                getPageSize = "105 x 148 mm."
        End Select

    End Function

    ''' <summary>
    ''' Parses the current imagedata into PDFStructure and shows it on the form: the seven property
    ''' boxes, the page size combo and one list row per image. imagedata must already hold the text
    ''' to show, since ParsePDFData reads nothing else.
    ''' </summary>
    Public Sub GetImageData(ByRef txtPDF0 As Windows.Forms.TextBox,
                               ByRef txtPDF1 As Windows.Forms.TextBox,
                               ByRef txtPDF2 As Windows.Forms.TextBox,
                               ByRef txtPDF3 As Windows.Forms.TextBox,
                               ByRef txtPDF4 As Windows.Forms.TextBox,
                               ByRef txtPDF5 As Windows.Forms.TextBox,
                               ByRef txtPDF6 As Windows.Forms.TextBox,
                               ByRef cboPagesize As ComboBox,
                               ByRef lvwImages As Windows.Forms.ListView,
                               ByRef PDFStructure As OVL_DATA)

        With PDFStructure
            ParsePDFData(PDFStructure)
            ' Text boxes take the parsed values, empty ones included; an empty page size leaves
            ' the combo's current text in place.
            txtPDF0.Text = .Title
            txtPDF1.Text = .subject
            txtPDF2.Text = .author
            txtPDF3.Text = .creator
            txtPDF4.Text = .keywords
            txtPDF5.Text = .ownerpwd
            txtPDF6.Text = .userpwd
            If .pagesize <> "" Then cboPagesize.Text = .pagesize
            ' Rows are rebuilt from scratch. The row text is the image's slot number, starting at
            ' 1 because slot 0 is the placeholder.
            lvwImages.Items.Clear()
            With PDFStructure
                Dim ilvl As Short
                Dim traildiv As String
                Dim litem As System.Windows.Forms.ListViewItem
                For ilvl = 1 To UBound(.offset)
                    With .offset(ilvl)
                        traildiv = " "
                        ' Add(key, text, imageKey) gives the row text ilvl. A new row has one
                        ' subitem, the row text itself, so the Count checks below insert the name,
                        ' size, top, left and path columns at positions 1 to 5.
                        litem = lvwImages.Items.Add("", ilvl.ToString, "")
                        If litem.SubItems.Count > 1 Then
                            litem.SubItems(1).Text = .Name
                        Else
                            litem.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, .Name))
                        End If
                        ' Fit modes show their keyword, while a percentage shows as, for example,
                        ' 50%. Only a percentage gives Top and Left a unit suffix.
                        Select Case .Pcent
                            Case -3
                                If litem.SubItems.Count > 2 Then
                                    litem.SubItems(2).Text = "*FIT"
                                Else
                                    litem.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, "*FIT"))
                                End If
                            Case -2
                                If litem.SubItems.Count > 2 Then
                                    litem.SubItems(2).Text = "*FITLENGTH"
                                Else
                                    litem.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, "*FITLENGTH"))
                                End If
                            Case -1
                                If litem.SubItems.Count > 2 Then
                                    litem.SubItems(2).Text = "*FITWIDTH"
                                Else
                                    litem.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, "*FITWIDTH"))
                                End If
                            Case Else
                                If litem.SubItems.Count > 2 Then
                                    litem.SubItems(2).Text = Format(.Pcent, "####0") & "%"
                                Else
                                    litem.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, Format(.Pcent, "####0") & "%"))
                                End If
                                ' Example: overlayUOM *CM with Top 2 shows 2.0 cm.; with *IN and
                                ' Top 1.25 it shows 1.25 in.
                                If PDFStructure.overlayUOM = "*CM" Then
                                    traildiv = " cm."
                                Else
                                    traildiv = " in."
                                End If
                        End Select
                        If litem.SubItems.Count > 3 Then
                            litem.SubItems(3).Text = Format(.Top, "##0.0#") & traildiv
                        Else
                            litem.SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, Format(.Top, "##0.0#") & traildiv))
                        End If
                        If litem.SubItems.Count > 4 Then
                            litem.SubItems(4).Text = Format(.Left, "##0.0#") & traildiv
                        Else
                            litem.SubItems.Insert(4, New ListViewItem.ListViewSubItem(Nothing, Format(.Left, "##0.0#") & traildiv))
                        End If
                        ' The path goes in the last column, without the slash that
                        ' BuildOverlayString adds when joining it to the name.
                        If litem.SubItems.Count > 5 Then litem.SubItems(5).Text = .Path Else litem.SubItems.Insert(5, New ListViewItem.ListViewSubItem(Nothing, .Path))
                    End With
                Next
            End With
        End With

    End Sub

    ''' <summary>
    ''' Loads the object's overlay into the form once per editing session and returns True; while
    ''' pPDFFlag is set it returns True without reloading. On any error the flag is cleared and
    ''' False is returned, so the next call tries again.
    ''' </summary>
    Public Function GetInputData(ByRef frm As frmObjAtr) As Boolean
        On Error GoTo L0
        If pPDFFlag Then Return True
        pPDFFlag = True
        With frm
            ' The page list must be filled before GetImageData sets the combo text from the parsed
            ' page size.
            LoadPageTypes(.cboPageSize)
            imagedata = frm.atrViewObj.PDFoverlay
            GetImageData(frm.txtPDF(0), frm.txtPDF(1), frm.txtPDF(2), frm.txtPDF(3), frm.txtPDF(4), frm.txtPDF(5), frm.txtPDF(6), .cboPageSize, .lvwImages, PDFInput)
            ' Structure assignment copies the fields, but offset is an array reference. Both
            ' records therefore share one image array until ParsePDFData re-dimensions
            ' PDFOutput's.
            PDFOutput = PDFInput
            System.Windows.Forms.Application.DoEvents()
        End With
        Return True
L0:
        pPDFFlag = False
        Return False
    End Function

    ''' <summary>
    ''' Fills the page-size combo with the codes getPageSize knows and selects LETTER, the same
    ''' default ParsePDFData uses. Clearing first keeps repeat calls from adding duplicates.
    ''' </summary>
    Public Sub LoadPageTypes(ByRef ctl As System.Windows.Forms.ComboBox)
        With ctl
            .Items.Clear()
            .Items.Add("(report)")
            .Items.Add("LETTER")
            .Items.Add("LEGAL")
            .Items.Add("11x14")
            .Items.Add("11x17")
            .Items.Add("A3")
            .Items.Add("A4")
            .Items.Add("A5")
            .Items.Add("A6")
            .SelectedIndex = 1
        End With
    End Sub

    Public Sub ParsePDFData(ByRef PDFStructure As OVL_DATA)
        ' parses imagedata (overlay declaration and document properties)
        ' return:
        ' PDFStructure:   with filled in OVL_DATA
        With PDFStructure
            ' Every call starts from defaults, so clauses missing from imagedata come back empty,
            ' LETTER, *IN, and with no images in slots 1 and up.
            .Title = ""
            .subject = ""
            .author = ""
            .creator = ""
            .keywords = ""
            .ownerpwd = ""
            .userpwd = ""
            .pagesize = "LETTER"
            .overlayUOM = "*IN"       ' default it...
            ReDim .offset(0)
        End With

        If imagedata = "" Then Return

        Dim xStr As String
        Dim xStr2 As String
        Dim i As Short
        Dim i1 As Short
        Dim i2 As Short

        ' Keywords are found in an uppercased copy, but values are cut from imagedata at the same
        ' positions so stored values keep their case. This needs the copy to line up with
        ' imagedata character for character.
        xStr = UCase(ClearQuotedStrings(imagedata, "#", False, True))

        ' Each property is found by its keyword plus the opening quote, skipped by that length,
        ' and read up to the next '). Example: in TITLE('Q1 Report') the value starts at 8 and ')
        ' is at 17, so Mid takes the 9 characters Q1 Report.
        i = InStr(1, xStr, "TITLE('")
        If i > 0 Then
            i = i + 7
            i1 = InStr(i, xStr, "')")
            xStr2 = Mid(imagedata, i, i1 - i)
            ' Undoes the quote doubling done by BuildOverlayString.
            xStr2 = Replace(xStr2, "''", "'") & ""
            If xStr2 <> "" Then PDFStructure.Title = xStr2
        End If
        i = InStr(1, xStr, "SUBJECT('")
        If i > 0 Then
            i = i + 9
            i1 = InStr(i, xStr, "')")
            xStr2 = Mid(imagedata, i, i1 - i)
            xStr2 = Replace(xStr2, "''", "'") & ""
            If xStr2 <> "" Then PDFStructure.subject = xStr2
        End If
        i = InStr(1, xStr, "AUTHOR('")
        If i > 0 Then
            i = i + 8
            i1 = InStr(i, xStr, "')")
            xStr2 = Mid(imagedata, i, i1 - i)
            xStr2 = Replace(xStr2, "''", "'") & ""
            If xStr2 <> "" Then PDFStructure.author = xStr2
        End If
        i = InStr(1, xStr, "CREATOR('")
        If i > 0 Then
            i = i + 9
            i1 = InStr(i, xStr, "')")
            xStr2 = Mid(imagedata, i, i1 - i)
            xStr2 = Replace(xStr2, "''", "'") & ""
            If xStr2 <> "" Then PDFStructure.creator = xStr2
        End If
        i = InStr(1, xStr, "KEYWORDS('")
        If i > 0 Then
            i = i + 10
            i1 = InStr(i, xStr, "')")
            xStr2 = Mid(imagedata, i, i1 - i)
            xStr2 = Replace(xStr2, "''", "'") & ""
            If xStr2 <> "" Then PDFStructure.keywords = xStr2
        End If
        i = InStr(1, xStr, "OWNERPWD('")
        If i > 0 Then
            i = i + 10
            i1 = InStr(i, xStr, "')")
            xStr2 = Mid(imagedata, i, i1 - i)
            xStr2 = Replace(xStr2, "''", "'") & ""
            If xStr2 <> "" Then PDFStructure.ownerpwd = xStr2
        End If
        i = InStr(1, xStr, "USERPWD('")
        If i > 0 Then
            i = i + 9
            i1 = InStr(i, xStr, "')")
            xStr2 = Mid(imagedata, i, i1 - i)
            xStr2 = Replace(xStr2, "''", "'")
            If xStr2 <> "" Then PDFStructure.userpwd = xStr2
        End If
        i = InStr(1, xStr, "PAGESIZE('")
        If i > 0 Then
            ' Past the 10-character keyword and the "*" that starts each stored size, as
            ' BuildOverlayString writes them: PAGESIZE('*LETTER'), PAGESIZE('*KEEP').
            i = i + 11
            i1 = InStr(i, xStr, "')")
            xStr2 = Mid(imagedata, i, i1 - i)
            If xStr2 <> "" Then
                ' *KEEP is how BuildOverlayString stores (report).
                If xStr2 = "KEEP" Then xStr2 = "(report)"
                PDFStructure.pagesize = xStr2
            End If
        End If
        '8/9/2023 add (report)
        i = InStr(1, xStr, "OVERLAY(")
        If i Then
            ' pointing at start of measure (if any)
            i = i + 8
            If Mid(imagedata, i, 1) <> "*" Then
                ' uom ommitted .. default to *in
                PDFStructure.overlayUOM = "*IN"
            Else
                ' The unit is taken as exactly three characters, *IN or *CM. The step of 4 below
                ' skips it and the space before the image list.
                xStr2 = Mid(imagedata, i, 3)
                PDFStructure.overlayUOM = xStr2
                chgUoM(PDFStructure.overlayUOM)
                i = i + 4       ' to start of image
            End If
            ' Drops the last two characters, the closing )) of the list and of OVERLAY, so OVERLAY
            ' must be the last clause. Example: (('A' 50 2 1)('B' 50 3 1))) becomes (('A' 50 2
            ' 1)('B' 50 3 1), and replacing (( leaves one ( per image.
            xStr2 = Mid(imagedata, i, Len(imagedata) - i - 1)
            xStr2 = Replace(xStr2, "((", "(") & ""
            xStr2 = Replace(xStr2, ")))", ")") & ""

            Dim coordStarts As Short
            Dim coordEnds As Short
            Dim parseStr(0) As String

            coordStarts = 1
            coordEnds = 0
            Do
                ' Each pass takes the text between the next ( and the following ) as one image,
                ' hands it to BldImageData, then resumes after the ).
                coordStarts = InStr(coordStarts, xStr2, "(")

                If coordStarts = 0 Then Exit Do     ' out of here
                coordEnds = InStr(coordStarts, xStr2, ")")
                If coordEnds = 0 Then Exit Do
                coordStarts = coordStarts + 1
                Dim colour As Short
                Dim parseString As String
                Dim lastStart As Short
                parseString = Mid(xStr2, coordStarts, coordEnds - coordStarts)
                Call BldImageData(parseString, PDFStructure)
                coordStarts = coordEnds + 1
            Loop Until coordStarts > Len(xStr2)
        End If

    End Sub

    ''' <summary>
    ''' Appends one image to PDFStructure.offset after the last used slot. The input looks like
    ''' 'path/name' pcent top left, with fields separated by single spaces as BuildOverlayString
    ''' writes them.
    ''' </summary>
    Private Sub BldImageData(ByRef xStr2 As String, ByRef PDFStructure As OVL_DATA)
        ' reads image attributes, adds image to PDFStructure UDT
        ' input:        string of format:
        ' xstr2 -       "path/image.jpeg pcent top left"
        Dim xStr As String

        xStr = xStr2
        Dim xstrarr As Object
        Dim ubnd As Short
        Dim i As Short
        Dim tmpStr As String
        Dim tmpStr2 As String
        ' Fields come from the uppercased copy, so the fit keywords match in any case. Numbers are
        ' converted from the strings when they are assigned.
        xstrarr = Split(UCase(ClearQuotedStrings(xStr, "#", False, True)), " ")

        If UBound(xstrarr) < 0 Then Exit Sub
        ' The name is cut again from the original text to keep its case, dropping the quotes.
        ' Example: 'img/A.jpg' 50 2 1 gives an 11-character token, so Mid from 2 for 9 yields
        ' img/A.jpg.
        xstrarr(0) = Mid(xStr2, 2, Len(xstrarr(0)) - 2)

        ubnd = UBound(PDFStructure.offset)
        ubnd = ubnd + 1
        ' ReDim Preserve keeps the earlier images, and slot 0 stays the placeholder.
        ReDim Preserve PDFStructure.offset(ubnd)
        With PDFStructure.offset(ubnd)
            'check for filepath
            tmpStr = CStr(xstrarr(0))
            ' Splits at the last slash: img/A.jpg gives Path img and Name A.jpg. With no slash,
            ' Path is empty.
            i = InStrRev(tmpStr, "/")
            If i = 0 Then
                .Path = ""
                .Name = tmpStr
            Else
                .Path = Mid(tmpStr, 1, i - 1)
                .Name = Mid(tmpStr, i + 1, Len(tmpStr) - i)
            End If

            ' Setting for extended code zero.. *FIT..
            Select Case xstrarr(1)
                Case "*FIT"
                    .Pcent = -3
                Case "*FITWIDTH"
                    .Pcent = -1
                Case "*FITLENGTH"
                    .Pcent = -2
                Case Else
                    .Pcent = xstrarr(1)
            End Select
            .Top = xstrarr(2)
            .Left = xstrarr(3)
        End With

    End Sub

    ''' <summary>
    ''' Opens the external overlay editor on the current form values and reloads the form from what
    ''' it returns. The text goes to the editor through its psimagedata property and comes back the
    ''' same way. GetImageData then parses it again into PDFOutput, so nothing is saved to the
    ''' object until finalizePDFOverlay.
    ''' </summary>
    Public Sub ShowOverlay(ByRef txtPDF0 As Windows.Forms.TextBox, ByRef txtPDF1 As Windows.Forms.TextBox, ByRef txtPDF2 As Windows.Forms.TextBox,
                           ByRef txtPDF3 As Windows.Forms.TextBox, ByRef txtPDF4 As Windows.Forms.TextBox, ByRef txtPDF5 As Windows.Forms.TextBox, ByRef txtPDF6 As Windows.Forms.TextBox, ByRef cboPagesize As ComboBox, lvwImages As Windows.Forms.ListView,
                         atrViewObj As SEQUEL.Data.SEQUELobject)


        On Error GoTo L0
        Dim frmPats As System.Object
        ' Late-bound creation by ProgID. A failure here means the editor could not be started and
        ' is handled at L0.
        frmPats = CreateObject("SEQUEL_PDF.clsPDFOverlay")
        ' From here on, any error is reported as an editor error instead.
        On Error GoTo L1
        ' set overlay attributes in PDFOutput structure (the ui)
        BuildPDFOutput(txtPDF0, txtPDF1, txtPDF2, txtPDF3, txtPDF4, txtPDF5, txtPDF6, cboPagesize)
        ' rebuild imagedata to have proper in/out squence..
        BuildOverlayString(False)
        frmPats.psimagedata = imagedata
        Call frmPats.OpenPDFOver(atrViewObj.SEQUELconnection, atrViewObj.ObjectLibrary, atrViewObj.ObjectName, gbDebugLogging)

        ' reestablish attributes in object UDT
        imagedata = frmPats.psimagedata

        ' Refills the form and PDFOutput from the editor's text, so finalizePDFOverlay compares
        ' the edited image list against PDFInput.
        GetImageData(txtPDF0, txtPDF1, txtPDF2, txtPDF3, txtPDF4, txtPDF5, txtPDF6, cboPagesize, lvwImages, PDFOutput)
        frmPats = Nothing
        Exit Sub
L0:
        MsgBox("ViewPoint was unable to start the overlay editor", MsgBoxStyle.Exclamation, "ViewPoint")
        frmPats = Nothing
        Exit Sub

L1:
        MsgBox("ViewPoint encountered an error in the overlay editor", MsgBoxStyle.Exclamation, "ViewPoint")
        frmPats = Nothing
        Exit Sub


    End Sub

    Public Structure OVL_DATA
        'used to get and return data from/to  form/dll and to get parsed imagedata 
        Dim Title As String
        Dim subject As String
        Dim author As String
        Dim creator As String
        Dim keywords As String
        Dim ownerpwd As String
        Dim userpwd As String
        Dim pagesize As String        ' output size    *,letter, legal...
        Dim overlayUOM As String       ' overlay declaration,  *IN or  *CM

        ''' <summary>
        ''' Slot 0 is never an image: ParsePDFData sizes the array to 0 and appends images from 1,
        ''' which every loop over images assumes.
        ''' </summary>
        Dim offset() As OVL_IMAGE      ' offset into paper, measured from upper left
    End Structure
    Public Structure OVL_IMAGE
        'used to get data from image declaration 
        Dim Name As String             ' image filename
        Dim Path As String
        Dim Pcent As Short           ' percent  (-1 = fitwidth -2 = fitlength  -3 =fit)
        ''' <summary>
        ''' Top and Left are in the unit named by overlayUOM of the owning OVL_DATA.
        ''' </summary>
        Dim Top As Single        ' distance from top of paper
        Dim Left As Single       ' distance from left of paper

    End Structure
End Module
