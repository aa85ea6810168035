<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProperty
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProperty))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblPropertyName = New System.Windows.Forms.Label()
        Me.txtPropertyName = New System.Windows.Forms.TextBox()
        Me.lblPropertySet = New System.Windows.Forms.Label()
        Me.lblSource = New System.Windows.Forms.Label()
        Me.lblExcelKey = New System.Windows.Forms.Label()
        Me.lblRowIndex = New System.Windows.Forms.Label()
        Me.txtExcelKey = New System.Windows.Forms.TextBox()
        Me.numRowIndex = New System.Windows.Forms.NumericUpDown()
        Me.btnSelectPropertySource = New System.Windows.Forms.Button()
        Me.cmbPropertySet = New System.Windows.Forms.ComboBox()
        Me.cmbPropertySource = New System.Windows.Forms.ComboBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.numRowIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.lblPropertyName, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtPropertyName, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPropertySet, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSource, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblExcelKey, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblRowIndex, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.txtExcelKey, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.numRowIndex, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.btnSelectPropertySource, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbPropertySet, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbPropertySource, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 3, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 2, 7)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'lblPropertyName
        '
        resources.ApplyResources(Me.lblPropertyName, "lblPropertyName")
        Me.lblPropertyName.Name = "lblPropertyName"
        '
        'txtPropertyName
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtPropertyName, 2)
        resources.ApplyResources(Me.txtPropertyName, "txtPropertyName")
        Me.txtPropertyName.Name = "txtPropertyName"
        Me.txtPropertyName.ReadOnly = True
        '
        'lblPropertySet
        '
        resources.ApplyResources(Me.lblPropertySet, "lblPropertySet")
        Me.lblPropertySet.Name = "lblPropertySet"
        '
        'lblSource
        '
        resources.ApplyResources(Me.lblSource, "lblSource")
        Me.lblSource.Name = "lblSource"
        '
        'lblExcelKey
        '
        resources.ApplyResources(Me.lblExcelKey, "lblExcelKey")
        Me.lblExcelKey.Name = "lblExcelKey"
        '
        'lblRowIndex
        '
        resources.ApplyResources(Me.lblRowIndex, "lblRowIndex")
        Me.lblRowIndex.Name = "lblRowIndex"
        '
        'txtExcelKey
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtExcelKey, 3)
        resources.ApplyResources(Me.txtExcelKey, "txtExcelKey")
        Me.txtExcelKey.Name = "txtExcelKey"
        Me.txtExcelKey.ReadOnly = True
        '
        'numRowIndex
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.numRowIndex, 3)
        resources.ApplyResources(Me.numRowIndex, "numRowIndex")
        Me.numRowIndex.Name = "numRowIndex"
        '
        'btnSelectPropertySource
        '
        resources.ApplyResources(Me.btnSelectPropertySource, "btnSelectPropertySource")
        Me.btnSelectPropertySource.Name = "btnSelectPropertySource"
        Me.btnSelectPropertySource.UseVisualStyleBackColor = True
        '
        'cmbPropertySet
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbPropertySet, 3)
        resources.ApplyResources(Me.cmbPropertySet, "cmbPropertySet")
        Me.cmbPropertySet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPropertySet.FormattingEnabled = True
        Me.cmbPropertySet.Name = "cmbPropertySet"
        '
        'cmbPropertySource
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbPropertySource, 3)
        resources.ApplyResources(Me.cmbPropertySource, "cmbPropertySource")
        Me.cmbPropertySource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPropertySource.FormattingEnabled = True
        Me.cmbPropertySource.Name = "cmbPropertySource"
        '
        'btnCancel
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.btnCancel, 2)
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
        'frmProperty
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProperty"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.numRowIndex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lblPropertyName As Label
    Friend WithEvents txtPropertyName As TextBox
    Friend WithEvents lblPropertySet As Label
    Friend WithEvents lblSource As Label
    Friend WithEvents lblExcelKey As Label
    Friend WithEvents lblRowIndex As Label
    Friend WithEvents txtExcelKey As TextBox
    Friend WithEvents numRowIndex As NumericUpDown
    Friend WithEvents btnSelectPropertySource As Button
    Friend WithEvents cmbPropertySet As ComboBox
    Friend WithEvents cmbPropertySource As ComboBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
End Class
