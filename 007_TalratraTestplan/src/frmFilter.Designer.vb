<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmFilter
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFilter))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkDimensions = New System.Windows.Forms.CheckBox()
        Me.chkNotes = New System.Windows.Forms.CheckBox()
        Me.chkSymbols = New System.Windows.Forms.CheckBox()
        Me.chkOthers = New System.Windows.Forms.CheckBox()
        Me.btnContinueFilter = New System.Windows.Forms.Button()
        Me.btnContinueNoFilter = New System.Windows.Forms.Button()
        Me.chkDisplayAgain = New System.Windows.Forms.CheckBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.chkReferenceDimensions = New System.Windows.Forms.CheckBox()
        Me.chkSurfaceTextures = New System.Windows.Forms.CheckBox()
        Me.chkDimensionWithTolerancesOnly = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkOrdinateSetOrigins = New System.Windows.Forms.CheckBox()
        Me.chkHolesThreads = New System.Windows.Forms.CheckBox()
        Me.chkHolesThreadsWithTolerances = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label1, 5)
        Me.Label1.Name = "Label1"
        '
        'chkDimensions
        '
        resources.ApplyResources(Me.chkDimensions, "chkDimensions")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkDimensions, 4)
        Me.chkDimensions.Name = "chkDimensions"
        Me.chkDimensions.UseVisualStyleBackColor = True
        '
        'chkNotes
        '
        resources.ApplyResources(Me.chkNotes, "chkNotes")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkNotes, 4)
        Me.chkNotes.Name = "chkNotes"
        Me.chkNotes.UseVisualStyleBackColor = True
        '
        'chkSymbols
        '
        resources.ApplyResources(Me.chkSymbols, "chkSymbols")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkSymbols, 4)
        Me.chkSymbols.Name = "chkSymbols"
        Me.chkSymbols.UseVisualStyleBackColor = True
        '
        'chkOthers
        '
        resources.ApplyResources(Me.chkOthers, "chkOthers")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkOthers, 4)
        Me.chkOthers.Name = "chkOthers"
        Me.chkOthers.UseVisualStyleBackColor = True
        '
        'btnContinueFilter
        '
        resources.ApplyResources(Me.btnContinueFilter, "btnContinueFilter")
        Me.TableLayoutPanel1.SetColumnSpan(Me.btnContinueFilter, 3)
        Me.btnContinueFilter.Name = "btnContinueFilter"
        Me.btnContinueFilter.UseVisualStyleBackColor = True
        '
        'btnContinueNoFilter
        '
        resources.ApplyResources(Me.btnContinueNoFilter, "btnContinueNoFilter")
        Me.btnContinueNoFilter.Name = "btnContinueNoFilter"
        Me.btnContinueNoFilter.UseVisualStyleBackColor = True
        '
        'chkDisplayAgain
        '
        resources.ApplyResources(Me.chkDisplayAgain, "chkDisplayAgain")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkDisplayAgain, 5)
        Me.chkDisplayAgain.Name = "chkDisplayAgain"
        Me.chkDisplayAgain.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'chkReferenceDimensions
        '
        resources.ApplyResources(Me.chkReferenceDimensions, "chkReferenceDimensions")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkReferenceDimensions, 4)
        Me.chkReferenceDimensions.Name = "chkReferenceDimensions"
        Me.chkReferenceDimensions.UseVisualStyleBackColor = True
        '
        'chkSurfaceTextures
        '
        resources.ApplyResources(Me.chkSurfaceTextures, "chkSurfaceTextures")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkSurfaceTextures, 4)
        Me.chkSurfaceTextures.Name = "chkSurfaceTextures"
        Me.chkSurfaceTextures.UseVisualStyleBackColor = True
        '
        'chkDimensionWithTolerancesOnly
        '
        resources.ApplyResources(Me.chkDimensionWithTolerancesOnly, "chkDimensionWithTolerancesOnly")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkDimensionWithTolerancesOnly, 4)
        Me.chkDimensionWithTolerancesOnly.Name = "chkDimensionWithTolerancesOnly"
        Me.chkDimensionWithTolerancesOnly.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkDisplayAgain, 1, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.chkSurfaceTextures, 2, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.chkOthers, 2, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.chkDimensionWithTolerancesOnly, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 5, 15)
        Me.TableLayoutPanel1.Controls.Add(Me.chkDimensions, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.chkReferenceDimensions, 3, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.btnContinueNoFilter, 4, 15)
        Me.TableLayoutPanel1.Controls.Add(Me.chkNotes, 2, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.btnContinueFilter, 1, 15)
        Me.TableLayoutPanel1.Controls.Add(Me.chkSymbols, 2, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.chkOrdinateSetOrigins, 3, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.chkHolesThreads, 2, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.chkHolesThreadsWithTolerances, 3, 11)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'chkOrdinateSetOrigins
        '
        resources.ApplyResources(Me.chkOrdinateSetOrigins, "chkOrdinateSetOrigins")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkOrdinateSetOrigins, 4)
        Me.chkOrdinateSetOrigins.Name = "chkOrdinateSetOrigins"
        Me.chkOrdinateSetOrigins.UseVisualStyleBackColor = True
        '
        'chkHolesThreads
        '
        resources.ApplyResources(Me.chkHolesThreads, "chkHolesThreads")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkHolesThreads, 4)
        Me.chkHolesThreads.Name = "chkHolesThreads"
        Me.chkHolesThreads.UseVisualStyleBackColor = True
        '
        'chkHolesThreadsWithTolerances
        '
        resources.ApplyResources(Me.chkHolesThreadsWithTolerances, "chkHolesThreadsWithTolerances")
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkHolesThreadsWithTolerances, 3)
        Me.chkHolesThreadsWithTolerances.Name = "chkHolesThreadsWithTolerances"
        Me.chkHolesThreadsWithTolerances.UseVisualStyleBackColor = True
        '
        'frmFilter
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFilter"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkDimensions As System.Windows.Forms.CheckBox
    Friend WithEvents chkNotes As System.Windows.Forms.CheckBox
    Friend WithEvents chkSymbols As System.Windows.Forms.CheckBox
    Friend WithEvents chkOthers As System.Windows.Forms.CheckBox
    Friend WithEvents btnContinueFilter As System.Windows.Forms.Button
    Friend WithEvents btnContinueNoFilter As System.Windows.Forms.Button
    Friend WithEvents chkDisplayAgain As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chkReferenceDimensions As System.Windows.Forms.CheckBox
    Friend WithEvents chkSurfaceTextures As System.Windows.Forms.CheckBox
    Friend WithEvents chkDimensionWithTolerancesOnly As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkOrdinateSetOrigins As System.Windows.Forms.CheckBox
    Friend WithEvents chkHolesThreads As System.Windows.Forms.CheckBox
    Friend WithEvents chkHolesThreadsWithTolerances As System.Windows.Forms.CheckBox
End Class
