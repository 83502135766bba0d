' Runs a modal editor next to an automated Excel instance, so the user can pick XPath-style tag
' strings from drop-down lists, write them into the active cell of a template workbook, and then
' save it as a template. The constructor turns command-line arguments into project-property and
' custom-property names and sizes the two-column tag tables. Load switches the thread culture to
' en-US, starts Excel, opens a template, then fills the tables and their combo boxes. Insert
' writes the selected list's path into the cell. Closing either saves through a Save As dialog or
' asks for confirmation, and then releases the shared XL and XLWorkbook references and restores
' the culture.
Option Explicit On
Imports System.Runtime.InteropServices
Imports System.Diagnostics
Imports IXControls.PInvoke
Imports IXControls
Imports Microsoft.Win32


Public Class frm_xPathEditor

    ' Number of variables in a Global Variable Group
    Const ATTRIBUTE_TAG_COUNT As Integer = 37
    ''' <summary>
    ''' Like ATTRIBUTE_TAG_COUNT, each count is the highest row index, not the number of rows: ReDim
    ''' x(COUNT, 1) gives COUNT+1 rows. For example, DOCUMENT_TAG_COUNT 5 gives rows 0 to 5, and row
    ''' 0 is the blank choice.
    ''' </summary>
    Const DOCUMENT_TAG_COUNT As Integer = 5
    Const BOM_TAG_COUNT As Integer = 4
    Const SPEC_TAG_COUNT As Integer = 6
    Const MEASUREMENT_TAG_COUNT As Integer = 2

    ''' <summary>
    ''' Holds the command-line arguments other than -template and its value, in order. The literal
    ''' "-custom" is kept as a marker: names before it become project properties and names after it
    ''' become custom attribute properties.
    ''' </summary>
    Dim userDefinedTags As List(Of String) = Nothing
    ''' <summary>
    ''' Path of the workbook opened last. openSpreadSheet returns early when asked for this same
    ''' path while a workbook is open, and btnChange_Click compares against it to decide whether to
    ''' close the previous workbook.
    ''' </summary>
    Dim recentFilePath As String = Nothing
    ''' <summary>
    ''' Late-bound Excel application object shared by every Excel routine. ReleaseComObject sets it
    ''' to Nothing, and launchExcel only creates a new instance while it is Nothing.
    ''' </summary>
    Dim XL As Object
    Dim ExcelWinHandle As IntPtr = IntPtr.Zero
    Dim XLWorkbook As Object
    ''' <summary>
    ''' Records that Excel alerts were on before openSpreadSheet turned them off, so FormClosing can
    ''' restore them when the template is left open.
    ''' </summary>
    Dim bDisplayAlerts As Boolean
    ''' <summary>
    ''' Each tag table has two columns: column 0 holds the path written into the cell and column 1
    ''' the label shown in the matching combo box. A combo's SelectedIndex is therefore the row
    ''' index into its table.
    ''' </summary>
    Dim bomTag(,) As String
    Dim specTag(,) As String
    Dim attributeTag(,) As String
    Dim documentVariable(,) As String
    ''' <summary>
    ''' Sized in the constructor from the arguments. Its last row is always the
    ''' part-number-dash-revision tag, and setTagArrays fills the rows before it.
    ''' </summary>
    Dim projectPropertyTag(,) As String
    Dim measurementVariable(,) As String
    ''' <summary>
    ''' Thread culture saved by setCultureInfoToEnglish and restored once by resetCultureInfo when
    ''' the form really closes.
    ''' </summary>
    Dim oldCI As System.Globalization.CultureInfo = Nothing
    ''' <summary>
    ''' Template path given after -template. Load uses it only if the file exists; otherwise the
    ''' user picks one in a dialog.
    ''' </summary>
    Dim templateFile As String = Nothing

    ''' <summary>
    ''' Parses the arguments and sizes every tag table. Apart from the part-number row set here, the
    ''' table contents are filled later in Load.
    ''' </summary>
    Public Sub New(ByVal args() As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        userDefinedTags = New List(Of String)
        If Not args Is Nothing AndAlso args.Length > 0 Then

            ' Tracks whether -custom was seen. The marker itself is also added to userDefinedTags
            ' so setTagArrays can find the split point again.
            Dim customArgIndex As Integer = -1
            For i As Integer = 0 To args.Length - 1
                If args(i) = "-custom" Then
                    customArgIndex = i
                    userDefinedTags.Add(args(i))
                ElseIf args(i) = "-template" Then
                    ' Next argument is the template file
                    If i < args.Length - 1 Then
                        ' A trailing -template with no value after it is ignored.
                        templateFile = args(i + 1)
                        i += 1 ' Skip the next argument since we've already processed it
                    End If
                Else
                    userDefinedTags.Add(args(i))
                End If
            Next
            ' Worked example: args {"A$$$B", "C", "-custom", "X"} give four userDefinedTags with
            ' -custom at index 2, so the table gets rows 0 to 2. Rows 0 and 1 later hold the two
            ' project properties and row 2 the part-number tag. Without -custom, Count rows plus
            ' one extra row for that tag are created.
            If customArgIndex = -1 Then
                ReDim projectPropertyTag(userDefinedTags.Count, 1)
            Else
                ReDim projectPropertyTag(userDefinedTags.IndexOf("-custom"), 1)
            End If
        Else
            ' With no arguments the table holds only the part-number tag, in row 0.
            ReDim projectPropertyTag(0, 1)
        End If
        ' Length counts both columns, so Length \ 2 - 1 is the last row index. For rows 0 to 2,
        ' Length is 6 and arrayCount is 2.
        Dim arrayCount As Integer = projectPropertyTag.Length \ 2 - 1
        projectPropertyTag(arrayCount, 0) = "iex:DRARIVIA/@PartNumberDashRev"
        projectPropertyTag(arrayCount, 1) = Localization.AppStrings.txtPartNumberDashRev

        ' Fixed-size tables; setTagArrays may ReDim attributeTag larger when custom properties are
        ' given.
        ReDim bomTag(BOM_TAG_COUNT, 1)
        ReDim specTag(SPEC_TAG_COUNT, 1)
        ReDim attributeTag(ATTRIBUTE_TAG_COUNT, 1)
        ReDim documentVariable(DOCUMENT_TAG_COUNT, 1)
        ReDim measurementVariable(MEASUREMENT_TAG_COUNT, 1)

    End Sub


#Region "Helper Functions"
    ''' <summary>
    ''' Applies localized captions and tooltips to the form's controls; Load calls it first.
    ''' </summary>
    Private Sub setResourceStrings()

        Dim appName As String = Localization.AppStrings.txtSWIAPPMsgTitle
        Me.Text = appName                                               ' Form Caption
        Label5.Text = Localization.AppStrings.txtActiveTemplate                       ' Active Template
        ToolTip1.SetToolTip(Label5, Localization.AppStrings.txtActiveTemplate)
        btnChange.Text = Localization.AppStrings.txtChange                            ' Change
        ToolTip1.SetToolTip(btnChange, Localization.AppStrings.btnChangeTTip)
        btnCancel.Text = Localization.AppStrings.txtCancel                           ' Cancel
        ToolTip1.SetToolTip(btnCancel, Localization.AppStrings.btnCancelTTip)
        cmd_Finished.Text = Localization.AppStrings.txtFinished                         ' Finished
        ToolTip1.SetToolTip(cmd_Finished, Localization.AppStrings.btnFinishedTTip)
        cmd_Insert.Text = Localization.AppStrings.txtInsert                             ' Insert
        ToolTip1.SetToolTip(cmd_Insert, Localization.AppStrings.btnInsertTTip)
        ckCloseTemplate.Text = Localization.AppStrings.txtCloseWhenFinished             ' Close Template When Finished
        lbl_BillOfMaterial.Text = Localization.AppStrings.txtBOMTag                     ' Bill of Material Token
        lbl_DocumentVariable.Text = Localization.AppStrings.txtInspectionVariable       ' Document Token
        lbl_InspTag.Text = Localization.AppStrings.txtInspectionTag                     ' Inspection Tag
        lbl_Measurements.Text = Localization.AppStrings.txtMeasurementsToken            ' Measurement Token
        lbl_ProjectProperty.Text = Localization.AppStrings.txtProjectProperty           ' Project Property
        lbl_Specifications.Text = Localization.AppStrings.txtSpecificationTag           ' Specification Token

    End Sub


    ''' <summary>
    ''' Switches the current thread to en-US and remembers the prior culture. Load does this before
    ''' building and sorting the tag tables, and FormClosing undoes it through resetCultureInfo.
    ''' </summary>
    Private Sub setCultureInfoToEnglish()
        Me.oldCI = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim newCI = New System.Globalization.CultureInfo("en-US")
        System.Threading.Thread.CurrentThread.CurrentCulture = newCI
    End Sub

    ''' <summary>
    ''' Restores the saved culture at most once, because clearing oldCI turns any second call into a
    ''' no-op.
    ''' </summary>
    Private Sub resetCultureInfo()
        If Me.oldCI IsNot Nothing Then
            System.Threading.Thread.CurrentThread.CurrentCulture = Me.oldCI
            Me.oldCI = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Writes the path of the selected row of one tag table into Excel's active cell. The range
    ''' check skips a combo with no selection (-1) and any index beyond the table. An empty path,
    ''' such as the blank row 0 of the attribute, document and measurement tables, writes nothing.
    ''' In horizontal-template mode, attribute and measurement paths receive an _HZ suffix.
    ''' </summary>
    Private Sub insertTag(ByRef comboBox As ComboBox, ByRef itemArray(,) As String)

        Dim cellString As String = Nothing
        If Not comboBox Is Nothing Then
            If comboBox.SelectedIndex >= 0 AndAlso comboBox.SelectedIndex < itemArray.GetLength(0) Then
                cellString = itemArray(comboBox.SelectedIndex, 0)
                If comboBox.Name = Me.cbo_AttributeTag.Name Then
                    ' Attribute paths take the suffix at the very end, e.g.
                    ' ".../ATTRIBUTE/@Nominal" becomes ".../ATTRIBUTE/@Nominal_HZ".
                    If Not String.IsNullOrEmpty(cellString) AndAlso rdBtnHorizontalBasedTemplate.Checked Then

                        cellString = cellString & "_HZ"
                    End If
                End If
                If comboBox.Name = Me.cbo_Measurements.Name Then
                    If Not String.IsNullOrEmpty(cellString) AndAlso rdBtnHorizontalBasedTemplate.Checked Then
                        ' Measurement paths take the suffix on the element before the attribute
                        ' instead. ".../Measurement/@Value" splits at '@' into ".../Measurement/"
                        ' and "Value", the trailing slash is dropped, and the parts are rejoined
                        ' as ".../Measurement_HZ/@Value". Both measurement paths contain exactly
                        ' one '@', so sTemp has two parts.
                        Dim sTemp() As String = cellString.Split("@"c)
                        sTemp(0) = sTemp(0).TrimEnd("/"c) & "_HZ"
                        cellString = sTemp(0) & "/@" & sTemp(1)
                    End If
                End If
            End If
            If Not String.IsNullOrEmpty(cellString) Then
                ' Late-bound COM call; any error propagates to cmd_Insert_Click, which reports it.
                Me.XL.ActiveCell.FormulaR1C1 = cellString
            End If
        End If

    End Sub
    ''' <summary>
    ''' Inserts a project-property path. A list choice uses its row of projectPropertyTag. When
    ''' nothing is selected, text typed into the combo builds a path for any property name; for
    ''' example, typing Customer yields ...PROJECTPROPERTY[Name='Customer'].
    ''' </summary>
    Private Sub insertProjectProperty()

        Dim cellString As String = Nothing
        Dim userTag As String = Me.cbo_ProjectProperties.Text.Trim


        If cbo_ProjectProperties.SelectedIndex > -1 Then
            ' A chosen row with an empty path writes nothing.
            If Not String.IsNullOrEmpty(projectPropertyTag(cbo_ProjectProperties.SelectedIndex, 0)) Then
                cellString = projectPropertyTag(cbo_ProjectProperties.SelectedIndex, 0)
            End If
        Else
            If Not String.IsNullOrEmpty(userTag) Then
                cellString = "iex:DRARIVIA/INSPECTION_SHEET/PROJECTPROPERTIES/PROJECTPROPERTY[Name='" + userTag + "']"
            End If
        End If
        If Not String.IsNullOrEmpty(cellString) Then
            Me.XL.ActiveCell.FormulaR1C1 = cellString
        End If

    End Sub
    ''' <summary>
    ''' Fills the document table with a blank row 0, so the combo's first entry inserts nothing.
    ''' These rows are not sorted, so the combo order follows row order.
    ''' </summary>
    Private Sub setdocumentVariables()

        documentVariable(0, 0) = ""
        documentVariable(0, 1) = ""
        documentVariable(1, 0) = "iex:DRARIVIA/INSPECTION_SHEET/@DateCreated"   ' Creation Date
        documentVariable(1, 1) = Localization.AppStrings.txtDateCreated
        documentVariable(2, 0) = "iex:DRARIVIA/INSPECTION_SHEET/DOCUMENT/DOCUMENT/Item[1]/@Name"                   ' Document Name
        documentVariable(2, 1) = Localization.AppStrings.txtName
        documentVariable(3, 0) = "iex:DRARIVIA/INSPECTION_SHEET/DOCUMENT/DOCUMENT/Item[1]/@SourcePath"             ' Source Path
        documentVariable(3, 1) = Localization.AppStrings.txtPath
        documentVariable(4, 0) = "iex:DRARIVIA/INSPECTION_SHEET/DOCUMENT/DOCUMENT/Item[1]/@Title"                  ' Source Title
        documentVariable(4, 1) = Localization.AppStrings.txtTitle
        documentVariable(5, 0) = "iex:DRARIVIA/INSPECTION_SHEET/DOCUMENT/DOCUMENT/Item[1]/@Uid"                    ' Source GUID
        documentVariable(5, 1) = Localization.AppStrings.txtGUID

    End Sub
    ''' <summary>
    ''' Same layout as the document table: a blank row 0 followed by the two measurement paths,
    ''' which insertTag rewrites in horizontal mode.
    ''' </summary>
    Private Sub setMesurementsVariables()
        measurementVariable(0, 0) = ""
        measurementVariable(0, 1) = ""
        measurementVariable(1, 0) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/Measurements/Measurement/@Value"   ' Nominal Value
        measurementVariable(1, 1) = Localization.AppStrings.txtNominalValue
        measurementVariable(2, 0) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/Measurements/Measurement/@CreationTime"   ' Creation Time 
        measurementVariable(2, 1) = Localization.AppStrings.txtCreationTime
    End Sub
    ''' <summary>
    ''' Rebuilds the document combo from column 1. UBound of a two-dimensional array gives the upper
    ''' bound of its first dimension, so every row becomes one item at the same index.
    ''' </summary>
    Private Sub setdocumentVariableComboBox()

        Dim upperBound As Integer = UBound(Me.documentVariable)

        Me.cbo_VariableTag.Items.Clear()
        For i As Integer = 0 To upperBound
            Me.cbo_VariableTag.Items.Add(Me.documentVariable(i, 1))
        Next

    End Sub
    ''' <summary>
    ''' Same as setdocumentVariableComboBox, applied to the measurement table.
    ''' </summary>
    Private Sub setMeasurementsComboBox()

        Dim upperBound As Integer = UBound(Me.measurementVariable)

        Me.cbo_Measurements.Items.Clear()
        For i As Integer = 0 To upperBound
            Me.cbo_Measurements.Items.Add(Me.measurementVariable(i, 1))
        Next

    End Sub
    ''' <summary>
    ''' Rebuilds the BOM, specification, attribute and project-property combos from column 1 of
    ''' their tables, one item per row, so the indexes line up with insertTag. It must run after
    ''' setTagArrays has filled the rows. An error is shown in a message box and leaves the
    ''' remaining combos unfilled.
    ''' </summary>
    Private Sub setTagComboBoxes()

        Try
            Dim upperBoundBom As Integer = UBound(Me.bomTag)
            Me.cbo_BillOfMaterial.Items.Clear()
            For i As Integer = 0 To upperBoundBom
                Me.cbo_BillOfMaterial.Items.Add(Me.bomTag(i, 1))
            Next

            Dim upperBoundSpecs As Integer = UBound(Me.specTag)
            Me.cbo_Specifications.Items.Clear()
            For i As Integer = 0 To upperBoundSpecs
                Me.cbo_Specifications.Items.Add(Me.specTag(i, 1))
            Next

            Dim upperBoundAttributes As Integer = UBound(Me.attributeTag)
            Me.cbo_AttributeTag.Items.Clear()
            For i As Integer = 0 To upperBoundAttributes
                Me.cbo_AttributeTag.Items.Add(Me.attributeTag(i, 1))
            Next

            If Not Me.projectPropertyTag Is Nothing Then
                Dim upperBoundProperties As Integer = UBound(Me.projectPropertyTag)
                Me.cbo_ProjectProperties.Items.Clear()
                For i As Integer = 0 To upperBoundProperties
                    Me.cbo_ProjectProperties.Items.Add(Me.projectPropertyTag(i, 1))
                Next
            End If
        Catch ex As Exception
            Dim sAppName As String = Localization.AppStrings.txtSWIAPPMsgTitle
            MsgBox(ex.Message, MsgBoxStyle.Critical, sAppName)
        End Try

    End Sub
    ''' <summary>
    ''' Builds the project-property, attribute, BOM and specification tables. Names before -custom
    ''' become project properties in rows 0 onward. Names after it become extra attribute rows past
    ''' the 38 built-in ones. In every name, $$$ is replaced with a space, so "Part$$$Owner" is
    ''' shown and matched as "Part Owner".
    ''' </summary>
    Private Sub setTagArrays()

        ' Get the User Property tag names
        Dim customPropertyNames(0) As String
        Dim customPropertyValues(0) As String
        If Not userDefinedTags Is Nothing Then
            Dim customTagIndex As Integer = -1
            For i As Integer = 0 To userDefinedTags.Count - 1
                If userDefinedTags(i) = "-custom" Then
                    customTagIndex = i
                    Exit For
                End If
                ' Stopping at -custom keeps i below the row where the constructor placed the
                ' part-number tag, so that row is never overwritten.
                Dim tmpSTR As String = userDefinedTags(i).Replace("$$$", " ")
                projectPropertyTag(i, 0) = "iex:DRARIVIA/INSPECTION_SHEET/PROJECTPROPERTIES/PROJECTPROPERTY[Name='" + tmpSTR + "']"
                projectPropertyTag(i, 1) = tmpSTR
            Next
            ' Custom properties exist only when -custom is present and is not the last argument.
            ' Example: four arguments with -custom at index 2 give numCustomTags = 4 - 2 - 1 = 1,
            ' so the attribute table grows to rows 0 to 38 and row 38 holds a
            ' CustomProperty[@Name='...'] path.
            If (customTagIndex <> userDefinedTags.Count - 1) And (customTagIndex <> -1) Then
                Dim numCustomTags As Integer = userDefinedTags.Count - customTagIndex - 1
                ReDim attributeTag(ATTRIBUTE_TAG_COUNT + numCustomTags, 1)
                ReDim customPropertyNames(ATTRIBUTE_TAG_COUNT + numCustomTags)
                ReDim customPropertyValues(ATTRIBUTE_TAG_COUNT + numCustomTags)
                ' Custom entries start at ATTRIBUTE_TAG_COUNT + 1, just past the last built-in
                ' row.
                For i As Integer = 1 To numCustomTags
                    Dim tmpSTR As String = userDefinedTags(i + customTagIndex).Replace("$$$", " ")
                    customPropertyNames(ATTRIBUTE_TAG_COUNT + i) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/CustomProperties/CustomProperty[@Name='" + tmpSTR + "']"
                    customPropertyValues(ATTRIBUTE_TAG_COUNT + i) = tmpSTR
                Next
            Else
                ' Without custom properties, these arrays match the attributeTag size set in the
                ' constructor.
                ReDim customPropertyNames(ATTRIBUTE_TAG_COUNT)
                ReDim customPropertyValues(ATTRIBUTE_TAG_COUNT)
            End If
        Else
            ReDim customPropertyNames(ATTRIBUTE_TAG_COUNT)
            ReDim customPropertyValues(ATTRIBUTE_TAG_COUNT)
        End If

        ' Index 0 is the blank choice. Its empty label sorts ahead of the other labels, so it
        ' stays first in the combo.
        customPropertyNames(0) = ""
        customPropertyValues(0) = ""
        customPropertyNames(1) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@BalloonID"        ' Balloon Number
        customPropertyValues(1) = Localization.AppStrings.txtBalloonNumber
        customPropertyNames(2) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@Uid"                ' Characteristic Number
        customPropertyValues(2) = Localization.AppStrings.txtCharNumber
        customPropertyNames(3) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@Basic"              ' Basic Value
        customPropertyValues(3) = Localization.AppStrings.txtBasic
        customPropertyNames(4) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@Comments"           ' Comments
        customPropertyValues(4) = Localization.AppStrings.txtComments
        customPropertyNames(5) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@SourceName"         ' Filename
        customPropertyValues(5) = Localization.AppStrings.txtFileName
        customPropertyNames(6) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@pageNumber"         ' Capture Name
        customPropertyValues(6) = Localization.AppStrings.txtSheet + "/" + Localization.AppStrings.txtView + "/" + Localization.AppStrings.txtCapture + " " + Localization.AppStrings.txtName
        customPropertyNames(7) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@SourcePath"        ' File Path
        customPropertyValues(7) = Localization.AppStrings.txtFilePath
        customPropertyNames(8) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@InspectionMethod"  ' Inspection Method
        customPropertyValues(8) = Localization.AppStrings.txtInspectionMethod
        customPropertyNames(9) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@Key"              ' Key Char
        customPropertyValues(9) = Localization.AppStrings.txtKey
        customPropertyNames(10) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@Location"          ' Zone Location
        customPropertyValues(10) = Localization.AppStrings.txtZone
        customPropertyNames(11) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@LowerLimit"        ' Lower Limit
        customPropertyValues(11) = Localization.AppStrings.txtLowerLimit
        customPropertyNames(12) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@MinusTol"          ' Lower Tol
        customPropertyValues(12) = Localization.AppStrings.txtMinusTolerance
        customPropertyNames(13) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@Nominal"           ' Nominal
        customPropertyValues(13) = Localization.AppStrings.txtNominalValue
        customPropertyNames(14) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@NominalTextOnly"  ' Nom. Text
        customPropertyValues(14) = Localization.AppStrings.txtNominalValueTextOnly
        customPropertyNames(15) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@Places"            ' Quantity
        customPropertyValues(15) = Localization.AppStrings.txtQuantity
        customPropertyNames(16) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@PlusTol"          ' Upper Tol
        customPropertyValues(16) = Localization.AppStrings.txtPlusTolerance
        customPropertyNames(17) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@Process"          ' Operation
        customPropertyValues(17) = Localization.AppStrings.txtOperation
        customPropertyNames(18) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@ForReference"      ' ForReference
        customPropertyValues(18) = Localization.AppStrings.txtForReference
        customPropertyNames(19) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@SubType"           ' Subtype
        customPropertyValues(19) = Localization.AppStrings.txtSubType
        customPropertyNames(20) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@Type"              ' Type
        customPropertyValues(20) = Localization.AppStrings.txtType
        customPropertyNames(21) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@UofM"              ' Units
        customPropertyValues(21) = Localization.AppStrings.txtUnits
        customPropertyNames(22) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@UpperLimit"        ' Upper Limit
        customPropertyValues(22) = Localization.AppStrings.txtUpperLimit
        customPropertyNames(23) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@FullLocation"      ' Location
        customPropertyValues(23) = Localization.AppStrings.txtFullLocation
        customPropertyNames(24) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@Classification"    ' Classification
        customPropertyValues(24) = Localization.AppStrings.txtClassification
        customPropertyNames(25) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@BalloonLocations"  ' Balloon Location
        customPropertyValues(25) = Localization.AppStrings.txtBalloonLocations
        customPropertyNames(26) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@Requirement"       ' Requirement
        customPropertyValues(26) = Localization.AppStrings.txtRequirement
        customPropertyNames(27) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@ComboTols"         ' Tolerances
        customPropertyValues(27) = Localization.AppStrings.txtPlusTolerance + " / " + Localization.AppStrings.txtMinusTolerance
        customPropertyNames(28) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@AQL"              ' AQL
        customPropertyValues(28) = Localization.AppStrings.txtAQL
        customPropertyNames(29) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@SampleSize"       ' Sample Size
        customPropertyValues(29) = Localization.AppStrings.txtSampleSize
        customPropertyNames(30) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@Accept"           ' Accept
        customPropertyValues(30) = Localization.AppStrings.txtAcceptShort
        customPropertyNames(31) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@Reject"           ' Reject
        customPropertyValues(31) = Localization.AppStrings.txtReject
        customPropertyNames(32) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@FullSpecification" ' Specification
        customPropertyValues(32) = Localization.AppStrings.txtFullSpecification
        customPropertyNames(33) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@NCNumber"          ' Nonconformance Number
        customPropertyValues(33) = Localization.AppStrings.txtNonconformanceNumber
        customPropertyNames(34) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@Specification"     ' Specification Image
        customPropertyValues(34) = Localization.AppStrings.txtSpecificationImage
        customPropertyNames(35) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@SheetZone"         ' Sheet + Zone ID
        customPropertyValues(35) = Localization.AppStrings.txtSheet + " + " + Localization.AppStrings.txtZone
        customPropertyNames(36) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@FitType"          ' Fit Type
        customPropertyValues(36) = Localization.AppStrings.txtFitType
        ' Index ATTRIBUTE_TAG_COUNT is the last built-in row, so the 38 built-in entries fill
        ' indexes 0 to 37 exactly.
        customPropertyNames(ATTRIBUTE_TAG_COUNT) = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/@FitGrade"      ' Fit Grade
        customPropertyValues(ATTRIBUTE_TAG_COUNT) = Localization.AppStrings.txtFitGrade
        ' customPropertyNames has as many entries as attributeTag has rows, so sorting and copying
        ' writes every row.
        Me.sortTags(customPropertyNames, customPropertyValues, Me.attributeTag)

        ' Get the Part Number tag names
        Dim bomTagNames(BOM_TAG_COUNT) As String
        ' BOM_TAG_COUNT 4 gives five entries, all filled, so this table has no blank row.
        Dim bomTagValues(BOM_TAG_COUNT) As String
        bomTagNames(0) = "iex:DRARIVIA/INSPECTION_SHEET/BILLOFMATERIAL/BOMITEM/@PartNumber"               ' Part Number
        bomTagValues(0) = Localization.AppStrings.txtPartNumber
        bomTagNames(1) = "iex:DRARIVIA/INSPECTION_SHEET/BILLOFMATERIAL/BOMITEM/@PartName"                 ' Part Name
        bomTagValues(1) = Localization.AppStrings.txtPartName
        bomTagNames(2) = "iex:DRARIVIA/INSPECTION_SHEET/BILLOFMATERIAL/BOMITEM/@SerialNumber"             ' Serial Number
        bomTagValues(2) = Localization.AppStrings.txtPartSerialNumber
        bomTagNames(3) = "iex:DRARIVIA/INSPECTION_SHEET/BILLOFMATERIAL/BOMITEM/@FAIReportNumber"          ' Report Number
        bomTagValues(3) = Localization.AppStrings.txtFAIReportNumber
        bomTagNames(4) = "iex:DRARIVIA/INSPECTION_SHEET/BILLOFMATERIAL/BOMITEM/@SupplierCode"            ' Supplier Code
        bomTagValues(4) = Localization.AppStrings.txtSupplierCode
        Me.sortTags(bomTagNames, bomTagValues, Me.bomTag)

        ' Get the Specification tag names
        Dim specificationNames(SPEC_TAG_COUNT) As String
        ' SPEC_TAG_COUNT 6 gives seven entries, indexes 0 to 6, all filled, so there is no blank
        ' row here either.
        Dim specificationValues(SPEC_TAG_COUNT) As String
        specificationNames(0) = "iex:DRARIVIA/INSPECTION_SHEET/SPECIFICATIONS/SPECIFICATION/@Type"             ' Type
        specificationValues(0) = Localization.AppStrings.txtType
        specificationNames(1) = "iex:DRARIVIA/INSPECTION_SHEET/SPECIFICATIONS/SPECIFICATION/@Name"            ' Name
        specificationValues(1) = Localization.AppStrings.txtName
        specificationNames(2) = "iex:DRARIVIA/INSPECTION_SHEET/SPECIFICATIONS/SPECIFICATION/@Spec"            ' Number
        specificationValues(2) = Localization.AppStrings.txtSpecificationNumber
        specificationNames(3) = "iex:DRARIVIA/INSPECTION_SHEET/SPECIFICATIONS/SPECIFICATION/@Code"            ' Code
        specificationValues(3) = Localization.AppStrings.txtCode
        specificationNames(4) = "iex:DRARIVIA/INSPECTION_SHEET/SPECIFICATIONS/SPECIFICATION/@SupplierCode"    ' Cage Code
        specificationValues(4) = Localization.AppStrings.txtSupplierCode
        specificationNames(5) = "iex:DRARIVIA/INSPECTION_SHEET/SPECIFICATIONS/SPECIFICATION/@CustomerApprovalVerification"
        specificationValues(5) = Localization.AppStrings.txtCustomerApprovalVerification
        specificationNames(6) = "iex:DRARIVIA/INSPECTION_SHEET/SPECIFICATIONS/SPECIFICATION/@CertificateNumber"
        specificationValues(6) = Localization.AppStrings.txtCertificateNumber
        Me.sortTags(specificationNames, specificationValues, Me.specTag)

    End Sub
    ''' <summary>
    ''' Array.Sort(values, keys) sorts by display label and moves each path along with its label;
    ''' the pairs are then copied row by row into the table. String comparison follows the current
    ''' thread culture, which Load has set to en-US. tagsArray needs at least UBound(keys) + 1 rows.
    ''' </summary>
    Private Sub sortTags(ByRef keys() As String, ByRef values() As String, ByRef tagsArray(,) As String)

        Array.Sort(values, keys)
        For i As Integer = 0 To UBound(keys)
            tagsArray(i, 0) = keys(i)
            tagsArray(i, 1) = values(i)
        Next i

    End Sub

#End Region

    '########################################################################################################
#Region "Form Events"

    ''' <summary>
    ''' Calls every insert routine in turn. cbo_TagSelectedIndexChanged keeps at most one list
    ''' selected, so normally only one routine writes. If several do write, each overwrites the
    ''' cell, and the last one in this order wins. Any failure shows a single generic message.
    ''' </summary>
    Private Sub cmd_Insert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Insert.Click
        Try
            'Insert the Selected XPath
            insertTag(Me.cbo_AttributeTag, attributeTag)
            insertTag(Me.cbo_VariableTag, documentVariable)
            insertProjectProperty()

            insertTag(Me.cbo_BillOfMaterial, bomTag)
            insertTag(Me.cbo_Specifications, specTag)
            insertTag(Me.cbo_Measurements, measurementVariable)
        Catch ex As Exception
            Dim sAppName As String = Localization.AppStrings.txtSWIAPPMsgTitle
            MsgBox(Localization.AppStrings.msgFailedToInsert, MsgBoxStyle.Critical, sAppName)
        End Try
    End Sub
    ''' <summary>
    ''' OK sends FormClosing down its save path.
    ''' </summary>
    Private Sub cmd_Finished_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Finished.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

#End Region

#Region "Excel Functions"
    ''' <summary>
    ''' Creates a visible Excel instance when none is held. It tries the version-independent ProgID
    ''' first, then specific versions in descending order. The last attempt is unguarded, so if
    ''' every one fails the outer handler reports that Excel is unavailable. Returns the main window
    ''' handle, or IntPtr.Zero when creation failed, the window was not found, or an instance was
    ''' already held.
    ''' </summary>
    Private Function launchExcel() As IntPtr

        Dim excelWin As IntPtr = IntPtr.Zero
        Try
            If XL Is Nothing Then
                Try
                    XL = CreateObject("Excel.Application")              ' Use Current Excel Version.
                Catch ex As Exception
                    Try
                        XL = CreateObject("Excel.Application.16")              ' Use Excel 2016
                    Catch ex2 As Exception
                        Try
                            XL = CreateObject("Excel.Application.15")              ' Use Excel 2013
                        Catch ex3 As Exception
                            Try
                                XL = CreateObject("Excel.Application.14")              ' Use Excel 2010
                            Catch ex4 As Exception
                                Try
                                    XL = CreateObject("Excel.Application.12")              ' Use Excel 2007
                                Catch ex5 As Exception
                                    XL = CreateObject("Excel.Application.11")              ' Use Excel 2003
                                End Try
                            End Try
                        End Try
                    End Try
                End Try
                ' The window must be visible for DetectExcel to find it by its caption.
                XL.Application.Visible = True
                excelWin = DetectExcel(XL.Application.Caption)
            End If

        Catch ex As Exception
            Dim sAppName As String = Localization.AppStrings.txtSWIAPPMsgTitle
            MsgBox(Localization.AppStrings.msgNoExcelApp, MsgBoxStyle.Critical, sAppName)
        End Try
        Return excelWin
    End Function

    ''' <summary>
    ''' Finds the top-level window with class XLMAIN and the given caption, brings it forward,
    ''' restores it to normal state and stretches it over the screen's working area from (0, 0).
    ''' Returns IntPtr.Zero, doing nothing else, when no such window exists.
    ''' </summary>
    Private Function DetectExcel(ByVal caption As String) As IntPtr

        Dim excelWin As IntPtr = IntPtr.Zero
        excelWin = User32.FindWindow("XLMAIN", caption)
        If (excelWin <> IntPtr.Zero) Then
            User32.SendMessage(excelWin, 1042UI, IntPtr.Zero, IntPtr.Zero)
            ' Set focus for the form
            User32.SetForegroundWindow(excelWin)

            Dim wPos As PInvoke.WINDOWPLACEMENT = New PInvoke.WINDOWPLACEMENT
            ' GetWindowPlacement requires length to be set to the structure size before the call.
            wPos.length = Marshal.SizeOf(wPos)

            If PInvoke.User32.GetWindowPlacement(excelWin, wPos) Then
                wPos.showCmd = 1UI ' SW_SHOWNORMAL
                PInvoke.User32.SetWindowPlacement(excelWin, wPos)
                Dim H As Integer = My.Computer.Screen.WorkingArea.Height
                Dim W As Integer = My.Computer.Screen.WorkingArea.Width
                PInvoke.User32.MoveWindow(excelWin, 0, 0, W, H, True)
            End If

        End If
        Return excelWin

    End Function

    ''' <summary>
    ''' Makes filename the active workbook and stores it in XLWorkbook. Returns True at once if it
    ''' is the recent file and a workbook is open; otherwise it activates a matching open workbook
    ''' or opens the file. A COM failure while touching XL drops the reference and starts a new
    ''' instance. Returns False for an empty name, a failed open or a failed relaunch, which makes
    ''' the callers' loops ask for another file.
    ''' </summary>
    Private Function openSpreadSheet(ByVal filename As String) As Boolean
        Dim bStatus As Boolean = False
        Dim bSpreadFound As Boolean = False
        Dim sAppName As String = Localization.AppStrings.txtSWIAPPMsgTitle

        Try
            If Not (String.IsNullOrEmpty(filename)) Then
                Try
                    XL.Application.Visible = True
                    ' In VB string comparison Nothing equals the empty string, so this test is
                    ' true only for a non-empty recent path.
                    If (Me.recentFilePath <> Nothing) Then
                        If (Me.recentFilePath = filename) Then
                            If XL.Workbooks.Count > 0 Then
                                Return True
                            End If
                        End If
                    End If
                Catch
                    ' Drops the failing reference without releasing it, so launchExcel's Is
                    ' Nothing check lets it create a fresh instance.
                    XL = Nothing
                    If launchExcel() = IntPtr.Zero Then
                        Return False
                    End If
                End Try

                ' Workbooks is a 1-based COM collection, and FullName is matched with exact,
                ' case-sensitive equality.
                For i As Integer = 1 To XL.Workbooks.Count
                    Dim w As Object = CType(XL.Workbooks.Item(i), Object)
                    If (w.FullName.Equals(filename)) Then
                        XLWorkbook = w
                        Me.txtSpreadsheet.Text = XLWorkbook.FullName
                        XLWorkbook.Activate()
                        bSpreadFound = True
                        bStatus = True
                        Exit For
                    Else
                        ' not this one, release it.
                        ReleaseComObject(w)
                    End If
                Next
                If Not bSpreadFound Then
                    Try
                        XLWorkbook = XL.Workbooks.Open(filename)
                        bStatus = True
                    Catch ex As Exception
                        MsgBox(Localization.AppStrings.msgFailedToOpenFile + " " + filename, MsgBoxStyle.OkOnly, sAppName)
                    Finally
                        ' Runs whether or not the open succeeded. Alerts are switched off for
                        ' later automation, and bDisplayAlerts remembers that they had been on.
                        If XL.displayalerts Then bDisplayAlerts = True
                        XL.displayalerts = False
                    End Try
                End If

                Me.txtSpreadsheet.Text = filename
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, sAppName)
        End Try
        Return bStatus
    End Function

    ''' <summary>
    ''' Shows an open dialog for a template, starting in the working directory. A nonzero window
    ''' handle makes the Excel window the dialog's owner. Version 12 or later, according to
    ''' GetExcelVersion, adds .xltx, .xltm and .xlsx to the filter. Returns the chosen path, or an
    ''' empty string when nothing was chosen.
    ''' </summary>
    Private Function openTemplateDialog(ByRef excelWindowPtr As IntPtr) As String
        Dim fileName As String = ""
        Dim oFileDialog As New OpenFileDialog
        oFileDialog.InitialDirectory = GetWorkingDirectory()
        oFileDialog.Title = Localization.AppStrings.msgSelectTemplate
        If GetExcelVersion() >= 12 Then
            oFileDialog.Filter = "Excel Template (*.xlt,*.xltx)|*.xlt;*.xltx|Excel Macro-Enabled Template (*.xltm)|*.xltm|Excel 97-2003 Workbook(*.xls)|*.xls|Excel Workbook(*.xlsx)|*.xlsx"
        Else
            oFileDialog.Filter = "Excel Template (*.xlt)|*.xlt|Microsoft Office Excel Workbook(*.xls)|*.xls"
        End If

        Dim resp As System.Windows.Forms.DialogResult
        If Not excelWindowPtr = IntPtr.Zero Then
            Dim oWindow As New WindowHandleWrapper(excelWindowPtr)
            oFileDialog.ShowDialog(oWindow)
        Else
            resp = oFileDialog.ShowDialog()
        End If

        If resp <> Windows.Forms.DialogResult.Cancel And resp <> Windows.Forms.DialogResult.Abort Then
            fileName = oFileDialog.FileName
        End If
        Return fileName
    End Function
    ''' <summary>
    ''' Asks for the Save As path. Returns the literal "cancel" when the user does not confirm or
    ''' the dialog throws, and FormClosing treats that as a request to stay open.
    ''' </summary>
    Private Function saveTemplateDialog() As String
        Dim fileName As String = "cancel"
        Try
            Dim oFileDialog As New SaveFileDialog
            oFileDialog.Title = Localization.AppStrings.msgSaveTemplate
            If GetExcelVersion() >= 12 Then
                oFileDialog.Filter = "Excel Template (*.xlt,*.xltx)|*.xlt;*.xltx|Excel Macro-Enabled Template (*.xltm)|*.xltm"
            Else
                oFileDialog.Filter = "Excel Template (*.xlt)|*.xlt"
            End If
            oFileDialog.InitialDirectory = GetWorkingDirectory()

            If oFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                fileName = oFileDialog.FileName
            End If
        Catch ex As Exception
            Dim sAppName As String = Localization.AppStrings.txtSWIAPPMsgTitle
            MsgBox(ex.Message, MsgBoxStyle.Critical, sAppName)
        End Try
        Return fileName
    End Function

    ''' <summary>
    ''' Reads the CurVer default value under the first Excel ProgID key found in HKEY_CLASSES_ROOT
    ''' and parses what follows its first 18 characters. For "Excel.Application.16",
    ''' "Excel.Application." is 18 characters long, leaving 16. Returns -1 when no key is found or a
    ''' step throws, and 0 when the remainder is not a number. Both are below 12, so the dialogs
    ''' then offer only the older formats.
    ''' </summary>
    Private Function GetExcelVersion() As Integer
        Dim excelversion As Integer = -1
        Try
            Dim appRegKey As RegistryKey = Registry.ClassesRoot.OpenSubKey("Excel.Application")
            If appRegKey Is Nothing Then
                appRegKey = Registry.ClassesRoot.OpenSubKey("Excel.Application.16")
                If appRegKey Is Nothing Then
                    appRegKey = Registry.ClassesRoot.OpenSubKey("Excel.Application.15")
                    If appRegKey Is Nothing Then
                        appRegKey = Registry.ClassesRoot.OpenSubKey("Excel.Application.14")
                        If appRegKey Is Nothing Then
                            appRegKey = Registry.ClassesRoot.OpenSubKey("Excel.Application.12")
                            If appRegKey Is Nothing Then
                                appRegKey = Registry.ClassesRoot.OpenSubKey("Excel.Application.11")
                            End If
                        End If
                    End If
                End If
            End If
            If Not appRegKey Is Nothing Then
                Dim CurverKey As RegistryKey = appRegKey.OpenSubKey("CurVer")
                appRegKey.Close()

                Dim version As Object = CurverKey.GetValue("")
                If Not CurverKey Is Nothing Then
                    CurverKey.Close()
                    Integer.TryParse(version.ToString.Remove(0, 18), excelversion)
                End If
            End If
        Catch ex As Exception
        End Try
        Return excelversion
    End Function

    ''' <summary>
    ''' Prefers the application's templates folder and falls back to My Documents when that folder
    ''' does not exist.
    ''' </summary>
    Private Function GetWorkingDirectory() As String
        Dim folderPath As String = IXPaths.GetTemplatesFolder()
        If Not System.IO.Directory.Exists(folderPath) Then
            folderPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        End If
        Return folderPath
    End Function

#End Region

#Region "Form Loading & Closing Functions"

    ''' <summary>
    ''' Sets up the session in a fixed order: localized text, en-US culture, Excel, template, then
    ''' the tag tables and combos, so their sort runs under en-US. Each failure path closes Excel
    ''' and sets DialogResult to Ignore before Close, which makes FormClosing skip its confirmation
    ''' prompt.
    ''' </summary>
    Private Sub frm_xPathEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sAppName As String = Localization.AppStrings.txtSWIAPPMsgTitle
        Try
            setResourceStrings()
            setCultureInfoToEnglish()
            Dim excelWinPtr As IntPtr = launchExcel()
            If excelWinPtr = IntPtr.Zero Then
                ' A zero handle means Excel did not start or its window was not found; ExitExcel
                ' then quits any instance that was created.
                ExitExcel()
                Me.DialogResult = System.Windows.Forms.DialogResult.Ignore
                Me.Close()
                Return
            End If
            Dim sheetCount As Integer
            Try
                sheetCount = XL.Worksheets.Count
            Catch
            End Try

            Dim spreadSheet As String
            ' A -template file is used only when it exists; otherwise the user chooses one.
            If Not String.IsNullOrEmpty(templateFile) AndAlso System.IO.File.Exists(templateFile) Then
                spreadSheet = templateFile
            Else
                spreadSheet = openTemplateDialog(excelWinPtr)
            End If

            ' An empty name means no template was chosen, so the session ends.
            If String.IsNullOrEmpty(spreadSheet) Then
                ExitExcel()
                Me.DialogResult = System.Windows.Forms.DialogResult.Ignore
                Me.Close()
                Return
            End If

            ' Keeps asking until a file opens; choosing nothing in the dialog abandons the
            ' session.
            While Not openSpreadSheet(spreadSheet)
                spreadSheet = openTemplateDialog(excelWinPtr)
                If spreadSheet Is Nothing OrElse spreadSheet.Length = 0 Then
                    ExitExcel()
                    Me.DialogResult = System.Windows.Forms.DialogResult.Ignore
                    Me.Close()
                    Return
                End If
            End While

            ' Remembered so that asking openSpreadSheet for the same path again returns at once.
            Me.recentFilePath = spreadSheet
            If Me.XLWorkbook Is Nothing Then

                ' Alert user we couldn't open the spreadsheet
                MsgBox(Localization.AppStrings.msgFailedToLoadTemplate, MsgBoxStyle.Critical, sAppName)

            ElseIf XLWorkbook.ReadOnly Then

                ' Warn the user they won't be able to save
                MsgBox(Localization.AppStrings.msgReadOnlyTemplate, MsgBoxStyle.Critical, sAppName)

            End If

            Me.setTagArrays()                               ' Get a list of XPath tags and set the array values
            Me.setTagComboBoxes()                           ' Add remaining xPaths to selection list
            Me.setdocumentVariables()                        ' Get a list of Document Variable tags and set the array values
            Me.setdocumentVariableComboBox()                 ' Add Document Variable to the Tag Selection Listbox
            Me.setMesurementsVariables()                   ' Get a list of Measurement tag and set the array values
            Me.setMeasurementsComboBox()                    ' Add Measurement xPath to the Tag Selection Listbox
            ' Places the form 75 pixels in from the right edge of the working area, keeping its
            ' current Y. For example, a 1920-wide area and a 400-wide form give X = 1920 - 400 -
            ' 75 = 1445.
            Dim locX As Integer = My.Computer.Screen.WorkingArea.Width - Me.Width - 75
            Me.Location = New Point(locX, Me.Location.Y)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, sAppName)
            ExitExcel()
            Me.DialogResult = System.Windows.Forms.DialogResult.Ignore
            Me.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Closes the workbook without saving, ignoring errors, and always releases it. Because the
    ''' parameter is ByRef, the caller's variable is Nothing afterwards.
    ''' </summary>
    Private Sub CloseWorkbook(ByRef workBook As Object)
        If Not (workBook Is Nothing) Then
            Try
                workBook.close(False)
            Catch ex As Exception
            Finally
                ReleaseComObject(workBook)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Closes the template workbook and quits Excel only when no other workbooks remain open, so
    ''' any other open workbook keeps it running. In every case it releases and clears XLWorkbook
    ''' and XL.
    ''' </summary>
    Private Sub ExitExcel()
        Try
            Dim workbookCount As Integer = 0

            ' close workbook
            CloseWorkbook(XLWorkbook)

            If Not XL Is Nothing Then
                If Not (XL.Workbooks Is Nothing) Then
                    workbookCount = XL.Workbooks.Count
                End If
                If workbookCount = 0 Then
                    XL.Quit()
                End If
            End If
        Catch ex As Exception

        Finally

            ' release Excel objs

            ReleaseComObject(XLWorkbook)
            ReleaseComObject(XL)

        End Try

    End Sub

    ''' <summary>
    ''' Releases a COM reference, swallowing errors, and always sets the caller's variable to
    ''' Nothing through ByRef. Later Is Nothing checks on XL and XLWorkbook depend on this.
    ''' </summary>
    Private Sub ReleaseComObject(ByRef Reference As Object)

        Try
            If (Not Reference Is Nothing) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(Reference)
            End If

        Catch
            ' Some kind of error occured while releasing the object, ignore it.   

        Finally
            Reference = Nothing
        End Try

    End Sub

#End Region

#Region "Button Click and Common Events"


    ''' <summary>
    ''' Lets the user switch templates. The previous workbook is kept in oWorkBook because
    ''' openSpreadSheet replaces XLWorkbook. It is closed without saving only when the new path
    ''' differs from recentFilePath, so picking the same path changes nothing. Cancelling any dialog
    ''' returns without closing anything.
    ''' </summary>
    Private Sub btnChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChange.Click
        Try
            Dim ptr As IntPtr = IntPtr.Zero
            ' A zero handle opens the dialog without the Excel window as its owner.
            Dim spreadSheet As String = openTemplateDialog(ptr)

            If Not String.IsNullOrEmpty(spreadSheet) Then

                Dim oWorkBook As Object = XLWorkbook
                While (Not openSpreadSheet(spreadSheet))
                    ptr = IntPtr.Zero
                    spreadSheet = openTemplateDialog(ptr)
                    If String.IsNullOrEmpty(spreadSheet) Then
                        Return
                    End If
                End While

                If Me.recentFilePath <> spreadSheet Then
                    CloseWorkbook(oWorkBook)
                    Me.recentFilePath = spreadSheet
                End If

            End If
        Catch ex As Exception
            Dim sAppName As String = Localization.AppStrings.txtSWIAPPMsgTitle
            MsgBox(ex.Message, MsgBoxStyle.Critical, sAppName)
        End Try


    End Sub

    ''' <summary>
    ''' Cancel sends FormClosing to the confirmation prompt.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' After the form appears, finds its own top-level window by caption and calls SetWindowPos
    ''' with flags 2 Or 1 = 3, keeping its position and size while changing its z-order. Errors are
    ''' ignored.
    ''' </summary>
    Private Sub frm_xPathEditor_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Dim formPtr As IntPtr = IntPtr.Zero
            formPtr = User32.FindWindow(Nothing, Me.Text)
            If (formPtr <> IntPtr.Zero) Then
                User32.SendMessage(formPtr, 1042UI, IntPtr.Zero, IntPtr.Zero)
                Dim flags As UInteger = 2UI ' SWP_NOMOVE
                Dim sizeFlag As UInteger = 1UI ' SWP_NOSIZE
                User32.SetWindowPos(formPtr, New IntPtr(-1), 0, 0, 0, 0, flags Or sizeFlag)
            End If
            Me.Focus()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' With OK, the user is asked for a Save As path. A valid folder leads to SaveAs with a format
    ''' chosen by extension, and then Excel is closed or its alerts are restored, as ckCloseTemplate
    ''' says. Cancelling the dialog keeps the form open. Ignore closes silently. Any other result
    ''' prompts the user, and only a Yes answer closes Excel and lets the form close.
    ''' </summary>
    Private Sub frm_xPathEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim sAppName As String = Localization.AppStrings.txtSWIAPPMsgTitle
        Try
            If Me.DialogResult = Windows.Forms.DialogResult.OK Then
                If Not XL Is Nothing Then
                    ' Alerts are turned off so SaveAs runs without Excel prompts.
                    XL.displayalerts = False

                    ' First check to see if user wants to Save As
                    Dim msgBoxResponse As String = saveTemplateDialog()
                    ' When the chosen folder does not exist, nothing is saved, yet the close still
                    ' proceeds.
                    If msgBoxResponse <> "cancel" Then
                        Dim testPath As String = System.IO.Path.GetDirectoryName(msgBoxResponse)
                        If System.IO.Directory.Exists(testPath) Then
                            ' The SaveAs format code depends only on the extension: .xltx, .xltm
                            ' and everything else each get their own code.
                            If (msgBoxResponse.EndsWith(".xltx")) Then
                                XLWorkbook.SaveAs(Filename:=msgBoxResponse, FileFormat:=54, Password:="", WriteResPassword:="", ReadOnlyRecommended:=False, CreateBackup:=False)
                            ElseIf (msgBoxResponse.EndsWith(".xltm")) Then
                                XLWorkbook.SaveAs(Filename:=msgBoxResponse, FileFormat:=53, Password:="", WriteResPassword:="", ReadOnlyRecommended:=False, CreateBackup:=False)
                            Else
                                XLWorkbook.SaveAs(Filename:=msgBoxResponse, FileFormat:=17, Password:="", WriteResPassword:="", ReadOnlyRecommended:=False, CreateBackup:=False)
                            End If
                        End If
                        If ckCloseTemplate.Checked Then
                            ExitExcel()
                        Else
                            XL.displayalerts = bDisplayAlerts
                        End If
                    Else
                        e.Cancel = True
                    End If

                End If
            ElseIf Me.DialogResult <> System.Windows.Forms.DialogResult.Ignore Then
                ' Only MsgBoxResult.Yes closes the form; every other answer cancels the close.
                Dim msgResponse As MsgBoxResult = MsgBox(Localization.AppStrings.msgOKToClose, MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel, sAppName)
                If msgResponse = MsgBoxResult.Yes Then
                    ExitExcel()
                ElseIf msgResponse = MsgBoxResult.No Then
                    e.Cancel = True
                Else
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            e.Cancel = True
            MsgBox(ex.Message, MsgBoxStyle.Critical, sAppName)
        Finally
            ' Cleanup runs only when the form is really closing, so a cancelled close keeps Excel
            ' and the culture switch in place.
            If Not e.Cancel Then
                ReleaseComObject(XLWorkbook)
                ReleaseComObject(XL)
                Me.TopMost = False
                resetCultureInfo()
            End If
            ' Reset on every pass, so a later close attempt goes through the confirmation branch
            ' unless a button sets a new result first.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End Try

    End Sub

    ''' <summary>
    ''' Keeps at most one tag list selected: choosing an item in one list clears the others.
    ''' Clearing may fire this handler again for those lists, but with SelectedItem Nothing it
    ''' returns without further changes.
    ''' </summary>
    Private Sub cbo_TagSelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_VariableTag.SelectedIndexChanged, cbo_AttributeTag.SelectedIndexChanged, cbo_BillOfMaterial.SelectedIndexChanged, cbo_Specifications.SelectedIndexChanged, cbo_Measurements.SelectedIndexChanged, cbo_ProjectProperties.SelectedIndexChanged
        Dim cbo As ComboBox = CType(sender, ComboBox)
        If Not cbo.SelectedItem Is Nothing Then
            If Not Me.cbo_AttributeTag Is cbo Then
                Me.cbo_AttributeTag.SelectedItem = Nothing
            End If
            If Not Me.cbo_BillOfMaterial Is cbo Then
                Me.cbo_BillOfMaterial.SelectedItem = Nothing
            End If
            If Not Me.cbo_Measurements Is cbo Then
                Me.cbo_Measurements.SelectedItem = Nothing
            End If
            If Not Me.cbo_ProjectProperties Is cbo Then
                Me.cbo_ProjectProperties.SelectedItem = Nothing
            End If
            If Not Me.cbo_Specifications Is cbo Then
                Me.cbo_Specifications.SelectedItem = Nothing
            End If
            If Not Me.cbo_VariableTag Is cbo Then
                Me.cbo_VariableTag.SelectedItem = Nothing
            End If
        End If

    End Sub


#End Region

    ''' <summary>
    ''' Horizontal mode also changes insertTag, which appends _HZ to attribute and measurement
    ''' paths.
    ''' </summary>
    Private Sub rdBtnHorizontalBasedTemplate_CheckedChanged(sender As Object, e As EventArgs) Handles rdBtnHorizontalBasedTemplate.CheckedChanged

        If rdBtnHorizontalBasedTemplate.Checked = True Then
            'Disable Fields hiding in the first column of Horizontal Template Style
            cbo_BillOfMaterial.Enabled = False
            cbo_Specifications.Enabled = False
        Else
            cbo_BillOfMaterial.Enabled = True
            cbo_Specifications.Enabled = True
        End If
    End Sub
End Class
