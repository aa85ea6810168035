<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctOptionsDialogs
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides Dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctOptionsDialogs))
        Me.grpAutoFilterDialog = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkDisplayDialog = New System.Windows.Forms.CheckBox()
        Me.chkOthers = New System.Windows.Forms.CheckBox()
        Me.chkSurfaceTextures = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkSymbols = New System.Windows.Forms.CheckBox()
        Me.chkDimensions = New System.Windows.Forms.CheckBox()
        Me.chkNotes = New System.Windows.Forms.CheckBox()
        Me.chkReferenceDimensions = New System.Windows.Forms.CheckBox()
        Me.chkDimensionWithTolerances = New System.Windows.Forms.CheckBox()
        Me.chkOrdinateSetOrigins = New System.Windows.Forms.CheckBox()
        Me.chkHoleAndThreads = New System.Windows.Forms.CheckBox()
        Me.chkHolesThreadsWithTolerances = New System.Windows.Forms.CheckBox()
        Me.grpOtherDialogs = New System.Windows.Forms.GroupBox()
        Me.tlpOtherDialogs = New System.Windows.Forms.TableLayoutPanel()
        Me.chkUpgradeWarning = New System.Windows.Forms.CheckBox()
        Me.grpAutoFilterDialog.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpOtherDialogs.SuspendLayout()
        Me.tlpOtherDialogs.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpAutoFilterDialog
        '
        resources.ApplyResources(Me.grpAutoFilterDialog, "grpAutoFilterDialog")
        Me.grpAutoFilterDialog.Controls.Add(Me.TableLayoutPanel1)
        Me.grpAutoFilterDialog.Name = "grpAutoFilterDialog"
        Me.grpAutoFilterDialog.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.chkDisplayDialog, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.chkOthers, 2, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.chkSurfaceTextures, 2, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkSymbols, 2, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.chkDimensions, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.chkNotes, 2, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.chkReferenceDimensions, 3, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.chkDimensionWithTolerances, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.chkOrdinateSetOrigins, 3, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.chkHoleAndThreads, 2, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.chkHolesThreadsWithTolerances, 3, 11)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'chkDisplayDialog
        '
        resources.ApplyResources(Me.chkDisplayDialog, "chkDisplayDialog")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkDisplayDialog, 3)
        Me.chkDisplayDialog.Name = "chkDisplayDialog"
        Me.chkDisplayDialog.UseVisualStyleBackColor = True
        '
        'chkOthers
        '
        resources.ApplyResources(Me.chkOthers, "chkOthers")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkOthers, 2)
        Me.chkOthers.Name = "chkOthers"
        Me.chkOthers.UseVisualStyleBackColor = True
        '
        'chkSurfaceTextures
        '
        resources.ApplyResources(Me.chkSurfaceTextures, "chkSurfaceTextures")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkSurfaceTextures, 2)
        Me.chkSurfaceTextures.Name = "chkSurfaceTextures"
        Me.chkSurfaceTextures.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label1, 3)
        Me.Label1.Name = "Label1"
        '
        'chkSymbols
        '
        resources.ApplyResources(Me.chkSymbols, "chkSymbols")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkSymbols, 2)
        Me.chkSymbols.Name = "chkSymbols"
        Me.chkSymbols.UseVisualStyleBackColor = True
        '
        'chkDimensions
        '
        resources.ApplyResources(Me.chkDimensions, "chkDimensions")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkDimensions, 2)
        Me.chkDimensions.Name = "chkDimensions"
        Me.chkDimensions.UseVisualStyleBackColor = True
        '
        'chkNotes
        '
        resources.ApplyResources(Me.chkNotes, "chkNotes")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkNotes, 2)
        Me.chkNotes.Name = "chkNotes"
        Me.chkNotes.UseVisualStyleBackColor = True
        '
        'chkReferenceDimensions
        '
        resources.ApplyResources(Me.chkReferenceDimensions, "chkReferenceDimensions")
        Me.chkReferenceDimensions.Name = "chkReferenceDimensions"
        Me.chkReferenceDimensions.UseVisualStyleBackColor = True
        '
        'chkDimensionWithTolerances
        '
        resources.ApplyResources(Me.chkDimensionWithTolerances, "chkDimensionWithTolerances")
        Me.chkDimensionWithTolerances.Name = "chkDimensionWithTolerances"
        Me.chkDimensionWithTolerances.UseVisualStyleBackColor = True
        '
        'chkOrdinateSetOrigins
        '
        resources.ApplyResources(Me.chkOrdinateSetOrigins, "chkOrdinateSetOrigins")
        Me.chkOrdinateSetOrigins.Name = "chkOrdinateSetOrigins"
        Me.chkOrdinateSetOrigins.UseVisualStyleBackColor = True
        '
        'chkHoleAndThreads
        '
        resources.ApplyResources(Me.chkHoleAndThreads, "chkHoleAndThreads")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkHoleAndThreads, 2)
        Me.chkHoleAndThreads.Name = "chkHoleAndThreads"
        Me.chkHoleAndThreads.UseVisualStyleBackColor = True
        '
        'chkHolesThreadsWithTolerances
        '
        resources.ApplyResources(Me.chkHolesThreadsWithTolerances, "chkHolesThreadsWithTolerances")
        Me.chkHolesThreadsWithTolerances.Name = "chkHolesThreadsWithTolerances"
        Me.chkHolesThreadsWithTolerances.UseVisualStyleBackColor = True
        '
        'grpOtherDialogs
        '
        resources.ApplyResources(Me.grpOtherDialogs, "grpOtherDialogs")
        Me.grpOtherDialogs.Controls.Add(Me.tlpOtherDialogs)
        Me.grpOtherDialogs.Name = "grpOtherDialogs"
        Me.grpOtherDialogs.TabStop = False
        '
        'tlpOtherDialogs
        '
        resources.ApplyResources(Me.tlpOtherDialogs, "tlpOtherDialogs")
        Me.tlpOtherDialogs.Controls.Add(Me.chkUpgradeWarning, 1, 0)
        Me.tlpOtherDialogs.Name = "tlpOtherDialogs"
        '
        'chkUpgradeWarning
        '
        resources.ApplyResources(Me.chkUpgradeWarning, "chkUpgradeWarning")
        Me.chkUpgradeWarning.Name = "chkUpgradeWarning"
        Me.chkUpgradeWarning.UseVisualStyleBackColor = True
        '
        'uctOptionsDialogs
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpOtherDialogs)
        Me.Controls.Add(Me.grpAutoFilterDialog)
        Me.Name = "uctOptionsDialogs"
        Me.grpAutoFilterDialog.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.grpOtherDialogs.ResumeLayout(False)
        Me.tlpOtherDialogs.ResumeLayout(False)
        Me.tlpOtherDialogs.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpAutoFilterDialog As System.Windows.Forms.GroupBox
    Friend WithEvents chkOthers As System.Windows.Forms.CheckBox
    Friend WithEvents chkSymbols As System.Windows.Forms.CheckBox
    Friend WithEvents chkDimensions As System.Windows.Forms.CheckBox
    Friend WithEvents chkNotes As System.Windows.Forms.CheckBox
    Friend WithEvents chkDisplayDialog As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkReferenceDimensions As System.Windows.Forms.CheckBox
    Friend WithEvents chkSurfaceTextures As System.Windows.Forms.CheckBox
    Friend WithEvents grpOtherDialogs As System.Windows.Forms.GroupBox
    Friend WithEvents chkUpgradeWarning As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkDimensionWithTolerances As System.Windows.Forms.CheckBox
    Friend WithEvents chkOrdinateSetOrigins As System.Windows.Forms.CheckBox
    Friend WithEvents tlpOtherDialogs As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkHoleAndThreads As System.Windows.Forms.CheckBox
    Friend WithEvents chkHolesThreadsWithTolerances As System.Windows.Forms.CheckBox
End Class
