Namespace Talratra.Testplan.Common.Export
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportSuccess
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExportSuccess))
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.pibState = New System.Windows.Forms.PictureBox()
        Me.lblTestplanFile = New System.Windows.Forms.Label()
        Me.txtTestplanFile = New System.Windows.Forms.TextBox()
        Me.lblPDFFile = New System.Windows.Forms.Label()
        Me.txtPDFFile = New System.Windows.Forms.TextBox()
        Me.btnOpenTestplanFile = New System.Windows.Forms.Button()
        Me.btnOpenTestplanFolder = New System.Windows.Forms.Button()
        Me.btnOpenPDFFile = New System.Windows.Forms.Button()
        Me.btnOpenPDFFolder = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tlpMain.SuspendLayout()
        CType(Me.pibState, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        resources.ApplyResources(Me.tlpMain, "tlpMain")
        Me.tlpMain.Controls.Add(Me.lblMessage, 2, 1)
        Me.tlpMain.Controls.Add(Me.pibState, 1, 1)
        Me.tlpMain.Controls.Add(Me.lblTestplanFile, 1, 4)
        Me.tlpMain.Controls.Add(Me.txtTestplanFile, 1, 5)
        Me.tlpMain.Controls.Add(Me.lblPDFFile, 1, 6)
        Me.tlpMain.Controls.Add(Me.txtPDFFile, 1, 7)
        Me.tlpMain.Controls.Add(Me.btnOpenTestplanFile, 4, 5)
        Me.tlpMain.Controls.Add(Me.btnOpenTestplanFolder, 5, 5)
        Me.tlpMain.Controls.Add(Me.btnOpenPDFFile, 4, 7)
        Me.tlpMain.Controls.Add(Me.btnOpenPDFFolder, 5, 7)
        Me.tlpMain.Controls.Add(Me.btnOK, 3, 9)
        Me.tlpMain.Name = "tlpMain"
        Me.ToolTip1.SetToolTip(Me.tlpMain, resources.GetString("tlpMain.ToolTip"))
        '
        'lblMessage
        '
        resources.ApplyResources(Me.lblMessage, "lblMessage")
        Me.tlpMain.SetColumnSpan(Me.lblMessage, 4)
        Me.lblMessage.Name = "lblMessage"
        Me.tlpMain.SetRowSpan(Me.lblMessage, 2)
        Me.ToolTip1.SetToolTip(Me.lblMessage, resources.GetString("lblMessage.ToolTip"))
        '
        'pibState
        '
        resources.ApplyResources(Me.pibState, "pibState")
        Me.pibState.Image = Global.My.Resources.Resources.info2_32
        Me.pibState.Name = "pibState"
        Me.tlpMain.SetRowSpan(Me.pibState, 2)
        Me.pibState.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pibState, resources.GetString("pibState.ToolTip"))
        '
        'lblTestplanFile
        '
        resources.ApplyResources(Me.lblTestplanFile, "lblTestplanFile")
        Me.tlpMain.SetColumnSpan(Me.lblTestplanFile, 5)
        Me.lblTestplanFile.Name = "lblTestplanFile"
        Me.ToolTip1.SetToolTip(Me.lblTestplanFile, resources.GetString("lblTestplanFile.ToolTip"))
        '
        'txtTestplanFile
        '
        resources.ApplyResources(Me.txtTestplanFile, "txtTestplanFile")
        Me.tlpMain.SetColumnSpan(Me.txtTestplanFile, 3)
        Me.txtTestplanFile.Name = "txtTestplanFile"
        Me.txtTestplanFile.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtTestplanFile, resources.GetString("txtTestplanFile.ToolTip"))
        '
        'lblPDFFile
        '
        resources.ApplyResources(Me.lblPDFFile, "lblPDFFile")
        Me.tlpMain.SetColumnSpan(Me.lblPDFFile, 5)
        Me.lblPDFFile.Name = "lblPDFFile"
        Me.ToolTip1.SetToolTip(Me.lblPDFFile, resources.GetString("lblPDFFile.ToolTip"))
        '
        'txtPDFFile
        '
        resources.ApplyResources(Me.txtPDFFile, "txtPDFFile")
        Me.tlpMain.SetColumnSpan(Me.txtPDFFile, 3)
        Me.txtPDFFile.Name = "txtPDFFile"
        Me.txtPDFFile.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.txtPDFFile, resources.GetString("txtPDFFile.ToolTip"))
        '
        'btnOpenTestplanFile
        '
        resources.ApplyResources(Me.btnOpenTestplanFile, "btnOpenTestplanFile")
        Me.btnOpenTestplanFile.Image = Global.My.Resources.Resources.file_open_16
        Me.btnOpenTestplanFile.Name = "btnOpenTestplanFile"
        Me.ToolTip1.SetToolTip(Me.btnOpenTestplanFile, resources.GetString("btnOpenTestplanFile.ToolTip"))
        Me.btnOpenTestplanFile.UseVisualStyleBackColor = True
        '
        'btnOpenTestplanFolder
        '
        resources.ApplyResources(Me.btnOpenTestplanFolder, "btnOpenTestplanFolder")
        Me.btnOpenTestplanFolder.Image = Global.My.Resources.Resources.folder_open_16
        Me.btnOpenTestplanFolder.Name = "btnOpenTestplanFolder"
        Me.ToolTip1.SetToolTip(Me.btnOpenTestplanFolder, resources.GetString("btnOpenTestplanFolder.ToolTip"))
        Me.btnOpenTestplanFolder.UseVisualStyleBackColor = True
        '
        'btnOpenPDFFile
        '
        resources.ApplyResources(Me.btnOpenPDFFile, "btnOpenPDFFile")
        Me.btnOpenPDFFile.Image = Global.My.Resources.Resources.file_open_16
        Me.btnOpenPDFFile.Name = "btnOpenPDFFile"
        Me.ToolTip1.SetToolTip(Me.btnOpenPDFFile, resources.GetString("btnOpenPDFFile.ToolTip"))
        Me.btnOpenPDFFile.UseVisualStyleBackColor = True
        '
        'btnOpenPDFFolder
        '
        resources.ApplyResources(Me.btnOpenPDFFolder, "btnOpenPDFFolder")
        Me.btnOpenPDFFolder.Image = Global.My.Resources.Resources.folder_open_16
        Me.btnOpenPDFFolder.Name = "btnOpenPDFFolder"
        Me.ToolTip1.SetToolTip(Me.btnOpenPDFFolder, resources.GetString("btnOpenPDFFolder.ToolTip"))
        Me.btnOpenPDFFolder.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.tlpMain.SetColumnSpan(Me.btnOK, 3)
        Me.btnOK.Name = "btnOK"
        Me.ToolTip1.SetToolTip(Me.btnOK, resources.GetString("btnOK.ToolTip"))
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmExportSuccess
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpMain)
        Me.Name = "frmExportSuccess"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        CType(Me.pibState, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents lblMessage As Label
    Friend WithEvents pibState As PictureBox
    Friend WithEvents lblTestplanFile As Label
    Friend WithEvents txtTestplanFile As TextBox
    Friend WithEvents lblPDFFile As Label
    Friend WithEvents txtPDFFile As TextBox
    Friend WithEvents btnOpenTestplanFile As Button
    Friend WithEvents btnOpenTestplanFolder As Button
    Friend WithEvents btnOpenPDFFile As Button
    Friend WithEvents btnOpenPDFFolder As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents ToolTip1 As ToolTip
End Class
End Namespace
