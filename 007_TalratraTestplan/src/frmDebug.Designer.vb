<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDebug
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDebug))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbSheetMaxNumber = New System.Windows.Forms.ListBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.txtDocumentMaxNumber = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbObjectData = New System.Windows.Forms.ListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbSymbolData = New System.Windows.Forms.ListBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lbSheetMaxNumber, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnClose, 3, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDocumentMaxNumber, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lbObjectData, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lbSymbolData, 2, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'lbSheetMaxNumber
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.lbSheetMaxNumber, 2)
        resources.ApplyResources(Me.lbSheetMaxNumber, "lbSheetMaxNumber")
        Me.lbSheetMaxNumber.FormattingEnabled = True
        Me.lbSheetMaxNumber.Name = "lbSheetMaxNumber"
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'txtDocumentMaxNumber
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtDocumentMaxNumber, 2)
        resources.ApplyResources(Me.txtDocumentMaxNumber, "txtDocumentMaxNumber")
        Me.txtDocumentMaxNumber.Name = "txtDocumentMaxNumber"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'lbObjectData
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.lbObjectData, 2)
        resources.ApplyResources(Me.lbObjectData, "lbObjectData")
        Me.lbObjectData.FormattingEnabled = True
        Me.lbObjectData.Name = "lbObjectData"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'lbSymbolData
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.lbSymbolData, 2)
        resources.ApplyResources(Me.lbSymbolData, "lbSymbolData")
        Me.lbSymbolData.FormattingEnabled = True
        Me.lbSymbolData.Name = "lbSymbolData"
        '
        'frmDebug
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "frmDebug"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lbSheetMaxNumber As ListBox
    Friend WithEvents btnClose As Button
    Friend WithEvents txtDocumentMaxNumber As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents lbSymbolData As ListBox
    Friend WithEvents Label4 As Label
    Friend WithEvents lbObjectData As ListBox
End Class
