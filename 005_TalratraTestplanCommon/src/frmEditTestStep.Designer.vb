Namespace Talratra.Testplan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditTestStep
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditTestStep))
        Me.uctTestStep = New Talratra.Testplan.Common.TestStep.uctTestStep()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.chkAutoNumber = New System.Windows.Forms.CheckBox()
        Me.tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'uctTestStep
        '
        resources.ApplyResources(Me.uctTestStep, "uctTestStep")
        Me.uctTestStep.Name = "uctTestStep"
        '
        'tlpMain
        '
        resources.ApplyResources(Me.tlpMain, "tlpMain")
        Me.tlpMain.Controls.Add(Me.chkAutoNumber, 0, 1)
        Me.tlpMain.Controls.Add(Me.uctTestStep, 0, 0)
        Me.tlpMain.Name = "tlpMain"
        '
        'chkAutoNumber
        '
        resources.ApplyResources(Me.chkAutoNumber, "chkAutoNumber")
        Me.tlpMain.SetColumnSpan(Me.chkAutoNumber, 2)
        Me.chkAutoNumber.Name = "chkAutoNumber"
        Me.chkAutoNumber.UseVisualStyleBackColor = True
        '
        'frmEditTestStep
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpMain)
        Me.Name = "frmEditTestStep"
        Me.tlpMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uctTestStep As TestStep.uctTestStep
    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents chkAutoNumber As CheckBox
End Class
End Namespace
