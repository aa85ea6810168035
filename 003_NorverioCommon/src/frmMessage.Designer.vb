Namespace Norverio.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMessage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMessage))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pibErrorSymbol = New System.Windows.Forms.PictureBox()
        Me.lblErrorMessage = New System.Windows.Forms.Label()
        Me.lblRegister = New System.Windows.Forms.LinkLabel()
        Me.lblRequestCode = New System.Windows.Forms.LinkLabel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.pibErrorSymbol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.pibErrorSymbol, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblErrorMessage, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblRegister, 4, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblRequestCode, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'pibErrorSymbol
        '
        resources.ApplyResources(Me.pibErrorSymbol, "pibErrorSymbol")
        Me.pibErrorSymbol.Image = My.Resources.Resources.error_32
        Me.pibErrorSymbol.Name = "pibErrorSymbol"
        Me.pibErrorSymbol.TabStop = False
        '
        'lblErrorMessage
        '
        resources.ApplyResources(Me.lblErrorMessage, "lblErrorMessage")
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblErrorMessage, 4)
        Me.lblErrorMessage.Name = "lblErrorMessage"
        '
        'lblRegister
        '
        resources.ApplyResources(Me.lblRegister, "lblRegister")
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblRegister, 2)
        Me.lblRegister.Name = "lblRegister"
        Me.lblRegister.TabStop = True
        '
        'lblRequestCode
        '
        resources.ApplyResources(Me.lblRequestCode, "lblRequestCode")
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblRequestCode, 2)
        Me.lblRequestCode.Name = "lblRequestCode"
        Me.lblRequestCode.TabStop = True
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmMessage
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMessage"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.pibErrorSymbol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pibErrorSymbol As System.Windows.Forms.PictureBox
    Friend WithEvents lblErrorMessage As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblRegister As System.Windows.Forms.LinkLabel
    Friend WithEvents lblRequestCode As System.Windows.Forms.LinkLabel
End Class
End Namespace
