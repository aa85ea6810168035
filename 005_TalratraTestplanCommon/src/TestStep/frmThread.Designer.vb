Namespace Talratra.Testplan.Common.TestStep
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmThread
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmThread))
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.btnOK = New System.Windows.Forms.Button()
		Me.lblThreadType = New System.Windows.Forms.Label()
		Me.lblSize = New System.Windows.Forms.Label()
		Me.lblName = New System.Windows.Forms.Label()
		Me.lblClass = New System.Windows.Forms.Label()
		Me.cmbThreadType = New System.Windows.Forms.ComboBox()
		Me.cmbSize = New System.Windows.Forms.ComboBox()
		Me.cmbName = New System.Windows.Forms.ComboBox()
		Me.cmbClass = New System.Windows.Forms.ComboBox()
		Me.TableLayoutPanel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'TableLayoutPanel1
		'
		resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
		Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 2, 11)
		Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 1, 11)
		Me.TableLayoutPanel1.Controls.Add(Me.lblThreadType, 1, 1)
		Me.TableLayoutPanel1.Controls.Add(Me.lblSize, 1, 3)
		Me.TableLayoutPanel1.Controls.Add(Me.lblName, 1, 5)
		Me.TableLayoutPanel1.Controls.Add(Me.lblClass, 1, 7)
		Me.TableLayoutPanel1.Controls.Add(Me.cmbThreadType, 1, 2)
		Me.TableLayoutPanel1.Controls.Add(Me.cmbSize, 1, 4)
		Me.TableLayoutPanel1.Controls.Add(Me.cmbName, 1, 6)
		Me.TableLayoutPanel1.Controls.Add(Me.cmbClass, 1, 8)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		'
		'btnCancel
		'
		resources.ApplyResources(Me.btnCancel, "btnCancel")
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.UseVisualStyleBackColor = True
		'
		'btnOK
		'
		resources.ApplyResources(Me.btnOK, "btnOK")
		Me.btnOK.Name = "btnOK"
		Me.btnOK.UseVisualStyleBackColor = True
		'
		'lblThreadType
		'
		resources.ApplyResources(Me.lblThreadType, "lblThreadType")
		Me.lblThreadType.Name = "lblThreadType"
		'
		'lblSize
		'
		resources.ApplyResources(Me.lblSize, "lblSize")
		Me.lblSize.Name = "lblSize"
		'
		'lblName
		'
		resources.ApplyResources(Me.lblName, "lblName")
		Me.lblName.Name = "lblName"
		'
		'lblClass
		'
		resources.ApplyResources(Me.lblClass, "lblClass")
		Me.lblClass.Name = "lblClass"
		'
		'cmbThreadType
		'
		Me.TableLayoutPanel1.SetColumnSpan(Me.cmbThreadType, 2)
		resources.ApplyResources(Me.cmbThreadType, "cmbThreadType")
		Me.cmbThreadType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbThreadType.FormattingEnabled = True
		Me.cmbThreadType.Name = "cmbThreadType"
		'
		'cmbSize
		'
		Me.TableLayoutPanel1.SetColumnSpan(Me.cmbSize, 2)
		resources.ApplyResources(Me.cmbSize, "cmbSize")
		Me.cmbSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbSize.FormattingEnabled = True
		Me.cmbSize.Name = "cmbSize"
		'
		'cmbName
		'
		Me.TableLayoutPanel1.SetColumnSpan(Me.cmbName, 2)
		resources.ApplyResources(Me.cmbName, "cmbName")
		Me.cmbName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbName.FormattingEnabled = True
		Me.cmbName.Name = "cmbName"
		'
		'cmbClass
		'
		Me.TableLayoutPanel1.SetColumnSpan(Me.cmbClass, 2)
		resources.ApplyResources(Me.cmbClass, "cmbClass")
		Me.cmbClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbClass.FormattingEnabled = True
		Me.cmbClass.Name = "cmbClass"
		'
		'frmThread
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.TableLayoutPanel1)
		Me.Name = "frmThread"
		Me.TableLayoutPanel1.ResumeLayout(false)
		Me.TableLayoutPanel1.PerformLayout
		Me.ResumeLayout(false)

End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents lblThreadType As Label
    Friend WithEvents lblSize As Label
    Friend WithEvents lblName As Label
    Friend WithEvents lblClass As Label
    Friend WithEvents cmbThreadType As ComboBox
    Friend WithEvents cmbSize As ComboBox
    Friend WithEvents cmbName As ComboBox
    Friend WithEvents cmbClass As ComboBox
End Class
End Namespace
