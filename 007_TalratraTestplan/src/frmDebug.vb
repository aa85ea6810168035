' A debug window that lists the numbering attributes stored on the active Inventor drawing, on
' each of its sheets and on one selected object. The constructor restores the saved window
' placement. Init must then be called with the application, the stamp handler and the selection,
' and it fills the document, sheet and object lists in that order. Choosing an entry in the object
' list looks up the matching stamp symbol through the stamp handler and lists that stamp's
' attributes. Size and location changes save the placement again, but only once Load has cleared
' the loading flag.
Imports Talratra.Testplan.Common.Forms

Public Class frmDebug
    Private mInventorApplication As Inventor.Application
    Private mSelectedObject As Object
    Private mStampHandler As StampHandler
    ''' <summary>
    ''' Stays True until Load runs, so the moves and resizes caused by restoring settings in the
    ''' constructor are not written straight back.
    ''' </summary>
    Private IsLoading As Boolean = True

    Private mFormSettingsHandler As Common.Forms.SettingsHandler

    ''' <summary>
    ''' Key used both to restore and to save the window placement, so changing it drops any
    ''' placement stored under the old key.
    ''' </summary>
    Private Const FORM_NAME As String = "Inventor.Debug"


    '****************************************************************************************************************************************************** 
    '   Name        :   New 
    '   Description :   Standard constructor
    '   Parameter   :   None
    '   Returns     :   None 
    '****************************************************************************************************************************************************** 
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' FormSettingsHandler holen
        mFormSettingsHandler = SettingsHandler.GetHandler().GetCustomSettingsHandlerByName("FormSettingsHandler")

        ' restore Settings
        If mFormSettingsHandler IsNot Nothing Then
            ' This runs before Load, so the SizeChanged and LocationChanged events it raises exit
            ' early. Without a handler, the form opens at its designer size and its placement is
            ' never saved.
            mFormSettingsHandler.RestoreWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    '****************************************************************************************************************************************************** 
    '   Name        :   Init 
    '   Description :   Initializes this formular 
    '   Parameter   :   None
    '   Returns     :   None 
    '****************************************************************************************************************************************************** 
    Public Sub Init(ByVal InventorApplication As Inventor.Application, ByVal StampHandler As StampHandler, ByVal SelectedObject As Object)
        ' These fields must be set before any list is filled, because InitSelectedObjectData and
        ' InitSymbolData both call through mStampHandler.
        mInventorApplication = InventorApplication
        mSelectedObject = SelectedObject
        mStampHandler = StampHandler

        ' All three fillers assign ActiveDocument to a DrawingDocument variable, so the active
        ' document has to be a drawing or the implicit conversion throws.
        InitDocumentData()
        InitSheetData()
        InitSelectedObjectData()
    End Sub

    '****************************************************************************************************************************************************** 
    '   Name        : InitDocumentData 
    '   Description : Initializes die document data
    '   Parameter   : None
    '   Returns     : None 
    '****************************************************************************************************************************************************** 
    Private Sub InitDocumentData()
        Dim DrawingDocument As Inventor.DrawingDocument = mInventorApplication.ActiveDocument

        ' The document-level MAXNUMBER attribute is shown as read, with no parsing.
        txtDocumentMaxNumber.Text = AttributeHelper.GetStringValue("MAXNUMBER", DrawingDocument)
    End Sub

    '****************************************************************************************************************************************************** 
    '   Name        : InitSheetData 
    '   Description : Initializes the sheet data
    '   Parameter   : None
    '   Returns     : None 
    '****************************************************************************************************************************************************** 
    Private Sub InitSheetData()
        Dim DrawingDocument As Inventor.DrawingDocument = mInventorApplication.ActiveDocument

        For Each Sheet As Inventor.Sheet In DrawingDocument.Sheets
            ' Adds one entry per sheet in the form "sheet name: value", for example "Sheet:1: 12".
            lbSheetMaxNumber.Items.Add(Sheet.Name & ": " & AttributeHelper.GetStringValue("MAXNUMBER", Sheet))
        Next
    End Sub

    '****************************************************************************************************************************************************** 
    '   Name        : InitSelectedObjectData 
    '   Description : Initializes the data of the choosen object
    '   Parameter   : None
    '   Returns     : None 
    '****************************************************************************************************************************************************** 
    Private Sub InitSelectedObjectData()
        ' With no selection the object list stays empty, so no entry can be chosen and the symbol
        ' list is never filled.
        If mSelectedObject IsNot Nothing Then
            Dim Symbol As Inventor.SketchedSymbol = Nothing
            Dim InstanceObject As Object = mSelectedObject

            If TypeOf mSelectedObject Is Inventor.SketchedSymbol Then
                Dim SelectedSymbol As Inventor.SketchedSymbol = mSelectedObject

                ' Only sketched symbols whose name starts with VDA_Stamp_ are treated as stamps;
                ' any other object is inspected directly.
                If SelectedSymbol.Name.StartsWith("VDA_Stamp_") Then
                    Symbol = SelectedSymbol
                End If
            End If

            If Symbol IsNot Nothing Then
                Dim Number As Integer = AttributeHelper.GetIntValue("NUMBER", Symbol)
                Dim TestplanType As String = AttributeHelper.GetStringValue("TESTPLANTYPE", Symbol)
                ' The stamp's NUMBER and TESTPLANTYPE attributes identify the drawing element it
                ' annotates, so the numbers are read from that element rather than from the stamp.
                Dim DrawingElement As DrawingElement = mStampHandler.GetDrawingElement(Number, TestplanType)

                If DrawingElement IsNot Nothing Then
                    ' If no element matches, InstanceObject is still the stamp symbol itself, and
                    ' its own attribute is read.
                    InstanceObject = DrawingElement.InventorObject
                End If
            End If

            Dim NumberPropertyName As String = "NUMBER"

            ' The numbers for a table cell are stored on the parent table under a per-cell key.
            ' For example, column 2, row 5 is read from "NUMBER_2.5".
            If TypeOf InstanceObject Is TableCell Then
                Dim TableCell As TableCell = InstanceObject
                InstanceObject = TableCell.InventorCell.Parent

                NumberPropertyName = "NUMBER_" & TableCell.ColumnIndex & "." & TableCell.RowIndex
            End If

            ' GetNumbers turns the attribute string into ObjectNumberInfo entries. Storing the
            ' objects themselves as list items lets InitSymbolData cast SelectedItem back to
            ' ObjectNumberInfo.
            Dim ObjektNumbers As List(Of ObjectNumberInfo) = ObjectNumberInfo.GetNumbers(AttributeHelper.GetStringValue(NumberPropertyName, InstanceObject))

            For Each Number As ObjectNumberInfo In ObjektNumbers
                lbObjectData.Items.Add(Number)
            Next
        End If
    End Sub

    '****************************************************************************************************************************************************** 
    '   Name        : InitSymbolData 
    '   Description : Initializes the symbol data of the choosen drawing element
    '   Parameter   : None
    '   Returns     : None 
    '****************************************************************************************************************************************************** 
    Private Sub InitSymbolData()
        ' The list is cleared first, so each new selection replaces the previous stamp's data
        ' instead of adding to it.
        lbSymbolData.Items.Clear()

        If lbObjectData.SelectedItem IsNot Nothing Then
            Dim SelectedObjectNumber As ObjectNumberInfo = lbObjectData.SelectedItem
            ' The Number and TypeKey of the chosen entry select the stamp. If none matches, the
            ' list is left empty.
            Dim SketchedSymbol As Inventor.SketchedSymbol = mStampHandler.GetStamp(SelectedObjectNumber.Number, SelectedObjectNumber.TypeKey)

            If SketchedSymbol IsNot Nothing Then
                ' Each attribute is shown as "KEY: value". NUMBER is read as an integer, and all
                ' the other attributes are read as strings.
                lbSymbolData.Items.Add("NUMBER: " & AttributeHelper.GetIntValue("NUMBER", SketchedSymbol))
                lbSymbolData.Items.Add("NAME: " & AttributeHelper.GetStringValue("NAME", SketchedSymbol))
                lbSymbolData.Items.Add("DIMENSIONCLASS: " & AttributeHelper.GetStringValue("DIMENSIONCLASS", SketchedSymbol))
                lbSymbolData.Items.Add("MULTIVALUE: " & AttributeHelper.GetStringValue("MULTIVALUE", SketchedSymbol))
                lbSymbolData.Items.Add("OVERWRITEANGLE: " & AttributeHelper.GetStringValue("OVERWRITEANGLE", SketchedSymbol))
                lbSymbolData.Items.Add("TESTPLANTYPE: " & AttributeHelper.GetStringValue("TESTPLANTYPE", SketchedSymbol))
                lbSymbolData.Items.Add("VALUE: " & AttributeHelper.GetStringValue("VALUE", SketchedSymbol))

            End If
        End If
    End Sub


    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub lbObjectData_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbObjectData.SelectedIndexChanged
        ' This also fires when the selection is cleared, in which case InitSymbolData only empties
        ' the symbol list.
        InitSymbolData()
    End Sub


    '****************************************************************************************************************************************************** 
    '   Name        : frmDebug_Load
    '   Description : fires when form is shown
    '   Parameter   : sender (name of calling control/form)
    '               : e (inherited from calling object)
    '   Returns     : None 
    '****************************************************************************************************************************************************** 
    Private Sub frmDebug_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' formular loading finished
        IsLoading = False
    End Sub

    '****************************************************************************************************************************************************** 
    '   Name        : frmDebug_SizeChanged
    '   Description : fires when the size of the form changes
    '   Parameter   : sender (name of calling control/form)
    '               : e (inherited from calling object)
    '   Returns     : None 
    '****************************************************************************************************************************************************** 
    Private Sub frmDebug_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged

        ' if formular is loading, do not save settings
        If IsLoading = True Then
            ' Skips saving while the constructor is restoring the placement.
            Exit Sub
        End If

        ' save Settings
        If mFormSettingsHandler IsNot Nothing Then
            ' Saves the placement on every size step, under the same FORM_NAME key that the
            ' constructor reads.
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

    '****************************************************************************************************************************************************** 
    '   Name        : frmDebug_LocationChanged
    '   Description : fires when the location of the form changes
    '   Parameter   : sender (name of calling control/form)
    '               : e (inherited from calling object)
    '   Returns     : None 
    '****************************************************************************************************************************************************** 
    Private Sub frmDebug_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged

        ' if formular is loading, do not save settings
        If IsLoading = True Then
            Exit Sub
        End If

        ' save Settings
        If mFormSettingsHandler IsNot Nothing Then
            ' Same rule as SizeChanged, so moving the window without resizing it also updates the
            ' stored placement.
            mFormSettingsHandler.SaveWindowSettings(Me, FORM_NAME)
        End If
    End Sub

End Class
