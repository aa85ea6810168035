<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintenance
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMaintenance))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblMaintenanceHeader = New System.Windows.Forms.Label()
        Me.btnResetElement = New System.Windows.Forms.Button()
        Me.lblResetElementDescription = New System.Windows.Forms.Label()
        Me.btnShowDebugWindow = New System.Windows.Forms.Button()
        Me.btnShowPatternTester = New System.Windows.Forms.Button()
        Me.lblShowDebugWindowDescription = New System.Windows.Forms.Label()
        Me.lblShowPatternTestDescription = New System.Windows.Forms.Label()
        Me.lblUpgradeFile = New System.Windows.Forms.Label()
        Me.btnUpgradeFile = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.lblMaintenanceHeader, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnResetElement, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblResetElementDescription, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnShowDebugWindow, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btnShowPatternTester, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblShowDebugWindowDescription, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblShowPatternTestDescription, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblUpgradeFile, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.btnUpgradeFile, 1, 5)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'lblMaintenanceHeader
        '
        resources.ApplyResources(Me.lblMaintenanceHeader, "lblMaintenanceHeader")
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblMaintenanceHeader, 2)
        Me.lblMaintenanceHeader.Name = "lblMaintenanceHeader"
        '
        'btnResetElement
        '
        resources.ApplyResources(Me.btnResetElement, "btnResetElement")
        Me.btnResetElement.Name = "btnResetElement"
        Me.btnResetElement.UseVisualStyleBackColor = True
        '
        'lblResetElementDescription
        '
        resources.ApplyResources(Me.lblResetElementDescription, "lblResetElementDescription")
        Me.lblResetElementDescription.Name = "lblResetElementDescription"
        '
        'btnShowDebugWindow
        '
        resources.ApplyResources(Me.btnShowDebugWindow, "btnShowDebugWindow")
        Me.btnShowDebugWindow.Name = "btnShowDebugWindow"
        Me.btnShowDebugWindow.UseVisualStyleBackColor = True
        '
        'btnShowPatternTester
        '
        resources.ApplyResources(Me.btnShowPatternTester, "btnShowPatternTester")
        Me.btnShowPatternTester.Name = "btnShowPatternTester"
        Me.btnShowPatternTester.UseVisualStyleBackColor = True
        '
        'lblShowDebugWindowDescription
        '
        resources.ApplyResources(Me.lblShowDebugWindowDescription, "lblShowDebugWindowDescription")
        Me.lblShowDebugWindowDescription.Name = "lblShowDebugWindowDescription"
        '
        'lblShowPatternTestDescription
        '
        resources.ApplyResources(Me.lblShowPatternTestDescription, "lblShowPatternTestDescription")
        Me.lblShowPatternTestDescription.Name = "lblShowPatternTestDescription"
        '
        'lblUpgradeFile
        '
        resources.ApplyResources(Me.lblUpgradeFile, "lblUpgradeFile")
        Me.lblUpgradeFile.Name = "lblUpgradeFile"
        '
        'btnUpgradeFile
        '
        resources.ApplyResources(Me.btnUpgradeFile, "btnUpgradeFile")
        Me.btnUpgradeFile.Name = "btnUpgradeFile"
        Me.btnUpgradeFile.UseVisualStyleBackColor = True
        '
        'frmMaintenance
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMaintenance"
        Me.ShowIcon = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lblMaintenanceHeader As Label
    Friend WithEvents btnResetElement As Button
    Friend WithEvents lblResetElementDescription As Label
    Friend WithEvents btnShowDebugWindow As Button
    Friend WithEvents btnShowPatternTester As Button
    Friend WithEvents lblShowDebugWindowDescription As Label
    Friend WithEvents lblShowPatternTestDescription As Label
    Friend WithEvents lblUpgradeFile As Label
    Friend WithEvents btnUpgradeFile As Button
End Class
