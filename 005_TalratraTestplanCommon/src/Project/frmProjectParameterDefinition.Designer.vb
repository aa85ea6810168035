Namespace Talratra.Testplan.Common.Project
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProjectParameterDefinition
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProjectParameterDefinition))
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
		Me.btnOK = New System.Windows.Forms.Button()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.lblDisplayName = New System.Windows.Forms.Label()
		Me.lblParameterType = New System.Windows.Forms.Label()
		Me.lblDefaultValue = New System.Windows.Forms.Label()
		Me.lblSourceType = New System.Windows.Forms.Label()
		Me.cmbParameterType = New System.Windows.Forms.ComboBox()
		Me.cmbSourceType = New System.Windows.Forms.ComboBox()
		Me.txtDisplayName = New System.Windows.Forms.TextBox()
		Me.txtDefaultValue = New System.Windows.Forms.TextBox()
		Me.lblSourceKey = New System.Windows.Forms.Label()
		Me.txtSourceKey = New System.Windows.Forms.TextBox()
		Me.TableLayoutPanel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'TableLayoutPanel1
		'
		resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
		Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 1, 13)
		Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 2, 13)
		Me.TableLayoutPanel1.Controls.Add(Me.lblDisplayName, 1, 1)
		Me.TableLayoutPanel1.Controls.Add(Me.lblParameterType, 1, 3)
		Me.TableLayoutPanel1.Controls.Add(Me.lblDefaultValue, 1, 5)
		Me.TableLayoutPanel1.Controls.Add(Me.lblSourceType, 1, 7)
		Me.TableLayoutPanel1.Controls.Add(Me.cmbParameterType, 1, 4)
		Me.TableLayoutPanel1.Controls.Add(Me.cmbSourceType, 1, 8)
		Me.TableLayoutPanel1.Controls.Add(Me.txtDisplayName, 1, 2)
		Me.TableLayoutPanel1.Controls.Add(Me.txtDefaultValue, 1, 6)
		Me.TableLayoutPanel1.Controls.Add(Me.lblSourceKey, 1, 9)
		Me.TableLayoutPanel1.Controls.Add(Me.txtSourceKey, 1, 10)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		'
		'btnOK
		'
		resources.ApplyResources(Me.btnOK, "btnOK")
		Me.btnOK.Name = "btnOK"
		Me.btnOK.UseVisualStyleBackColor = True
		'
		'btnCancel
		'
		resources.ApplyResources(Me.btnCancel, "btnCancel")
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.UseVisualStyleBackColor = True
		'
		'lblDisplayName
		'
		resources.ApplyResources(Me.lblDisplayName, "lblDisplayName")
		Me.lblDisplayName.Name = "lblDisplayName"
		'
		'lblParameterType
		'
		resources.ApplyResources(Me.lblParameterType, "lblParameterType")
		Me.lblParameterType.Name = "lblParameterType"
		'
		'lblDefaultValue
		'
		resources.ApplyResources(Me.lblDefaultValue, "lblDefaultValue")
		Me.lblDefaultValue.Name = "lblDefaultValue"
		'
		'lblSourceType
		'
		resources.ApplyResources(Me.lblSourceType, "lblSourceType")
		Me.lblSourceType.Name = "lblSourceType"
		'
		'cmbParameterType
		'
		Me.TableLayoutPanel1.SetColumnSpan(Me.cmbParameterType, 2)
		resources.ApplyResources(Me.cmbParameterType, "cmbParameterType")
		Me.cmbParameterType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbParameterType.FormattingEnabled = True
		Me.cmbParameterType.Name = "cmbParameterType"
		'
		'cmbSourceType
		'
		Me.TableLayoutPanel1.SetColumnSpan(Me.cmbSourceType, 2)
		resources.ApplyResources(Me.cmbSourceType, "cmbSourceType")
		Me.cmbSourceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbSourceType.FormattingEnabled = True
		Me.cmbSourceType.Name = "cmbSourceType"
		'
		'txtDisplayName
		'
		Me.TableLayoutPanel1.SetColumnSpan(Me.txtDisplayName, 2)
		resources.ApplyResources(Me.txtDisplayName, "txtDisplayName")
		Me.txtDisplayName.Name = "txtDisplayName"
		'
		'txtDefaultValue
		'
		Me.TableLayoutPanel1.SetColumnSpan(Me.txtDefaultValue, 2)
		resources.ApplyResources(Me.txtDefaultValue, "txtDefaultValue")
		Me.txtDefaultValue.Name = "txtDefaultValue"
		'
		'lblSourceKey
		'
		resources.ApplyResources(Me.lblSourceKey, "lblSourceKey")
		Me.lblSourceKey.Name = "lblSourceKey"
		'
		'txtSourceKey
		'
		Me.TableLayoutPanel1.SetColumnSpan(Me.txtSourceKey, 2)
		resources.ApplyResources(Me.txtSourceKey, "txtSourceKey")
		Me.txtSourceKey.Name = "txtSourceKey"
		'
		'frmProjectParameterDefinition
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.TableLayoutPanel1)
		Me.Name = "frmProjectParameterDefinition"
		Me.TableLayoutPanel1.ResumeLayout(False)
		Me.TableLayoutPanel1.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents lblDisplayName As System.Windows.Forms.Label
	Friend WithEvents lblParameterType As System.Windows.Forms.Label
	Friend WithEvents lblDefaultValue As System.Windows.Forms.Label
	Friend WithEvents lblSourceType As System.Windows.Forms.Label
	Friend WithEvents cmbParameterType As System.Windows.Forms.ComboBox
	Friend WithEvents cmbSourceType As System.Windows.Forms.ComboBox
	Friend WithEvents txtDisplayName As System.Windows.Forms.TextBox
	Friend WithEvents txtDefaultValue As System.Windows.Forms.TextBox
	Friend WithEvents lblSourceKey As Label
	Friend WithEvents txtSourceKey As TextBox
End Class
End Namespace
