' Button that switches the test plan stamp layer of the active drawing between shown and hidden on
' all sheets. Nothing happens without an active drawing or when the stamp handler finds no layer.
Imports Inventor
Imports System

Friend Class cmdToggleLayer
    Inherits Command
    Private mStampHandler As StampHandler

    Sub New(ByVal InventorApplication As Inventor.Application, ByVal StampHandler As StampHandler, ByVal AddInCLSID As String)
        MyBase.New()

        MyBase.cd = InventorApplication
        mStampHandler = StampHandler
        CreateButton(cd, False, My.Resources.Cmd_ToggleLayer_Name,
                            "TALRATRA:InventorTestplanAutomation:CmdToogleLayer", CommandTypesEnum.kShapeEditCmdType, AddInCLSID,
                            My.Resources.Cmd_ToggleLayer_Description, My.Resources.Cmd_ToggleLayer_Description, My.Resources.toggle_layer_16, My.Resources.toggle_layer_32,
                            CType(43011, ButtonDisplayEnum))


    End Sub

    Protected Overrides Sub ButtonDefinition_OnExecute(ByVal context As Inventor.NameValueMap)
        ExecuteCommand()
    End Sub

    Public Overrides Sub ExecuteCommand()
        If cd.ActiveDocument IsNot Nothing AndAlso cd.ActiveDocumentType = DocumentTypeEnum.kDrawingDocumentObject Then
            Dim oDrawingDoc As Inventor.DrawingDocument
            Dim oActiveSheet As Sheet
            Dim oLayer As Layer
            Dim Visible As Boolean

            oDrawingDoc = cd.ActiveDocument
            oLayer = mStampHandler.GetLayer(oDrawingDoc)

            If oLayer Is Nothing Then
                'NOP
            Else
                ' The visibility is read once, so every sheet ends with the opposite of this
                ' starting value, whatever its own state was.
                Visible = oLayer.Visible
                oActiveSheet = oDrawingDoc.ActiveSheet

                ' Each sheet is activated in turn, so the change reaches every sheet, and the
                ' sheet that was active before is activated again at the end.
                For Each oSheet As Sheet In oDrawingDoc.Sheets
                    'Schließt Layer nur auf aktivem Sheet
                    oSheet.Activate()

                    'Neuberechnen 
                    oLayer.Visible = Not oLayer.Visible
                    ' The first assignment always changes the visibility on this sheet. This one
                    ' then sets the target value, so a sheet that already had the target value
                    ' still goes through a real change.
                    oLayer.Visible = Not Visible
                Next

                'Ursprüngliches Sheet aktivieren
                oActiveSheet.Activate()
            End If
        End If
    End Sub
End Class
