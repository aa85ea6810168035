Option Strict Off
Option Explicit On

Namespace Talratra.Testplan.Common
Partial Public Class ProjectDataStore
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TestStepHoleRow
        Inherits Global.System.Data.DataRow
        
        Private tableTestStepHole As TestStepHoleDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CenterHoleDepthPrecision() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CenterHoleDepthPrecisionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CenterHoleDepthPrecision in Tabelle TestStepHole ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CenterHoleDepthPrecisionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CenterHoleDepthTolPrecision() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CenterHoleDepthTolPrecisionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CenterHoleDepthTolPrecision in Tabelle TestStepHole ist DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CenterHoleDepthTolPrecisionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CenterHoleDepthUnit() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CenterHoleDepthUnitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CenterHoleDepthUnit in Tabelle TestStepHole ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CenterHoleDepthUnitColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CenterHoleDiameter() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CenterHoleDiameterColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CenterHoleDiameter in Tabelle TestStepHole ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CenterHoleDiameterColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CenterHoleDiameterDeviationType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CenterHoleDiameterDeviationTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CenterHoleDiameterDeviationType in Tabelle TestStepHole ist "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CenterHoleDiameterDeviationTypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CenterHoleDiameterLower() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CenterHoleDiameterLowerColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CenterHoleDiameterLower in Tabelle TestStepHole ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CenterHoleDiameterLowerColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CenterHoleDiameterUpper() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CenterHoleDiameterUpperColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CenterHoleDiameterUpper in Tabelle TestStepHole ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CenterHoleDiameterUpperColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CenterHoleDiameterISO() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CenterHoleDiameterISOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CenterHoleDiameterISO in Tabelle TestStepHole ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CenterHoleDiameterISOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CenterHoleDiameterPrecision() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CenterHoleDiameterPrecisionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CenterHoleDiameterPrecision in Tabelle TestStepHole ist DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CenterHoleDiameterPrecisionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CenterHoleDiameterTolPrecision() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CenterHoleDiameterTolPrecisionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CenterHoleDiameterTolPrecision in Tabelle TestStepHole ist DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CenterHoleDiameterTolPrecisionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CenterHoleDiameterUnit() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CenterHoleDiameterUnitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CenterHoleDiameterUnit in Tabelle TestStepHole ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CenterHoleDiameterUnitColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property ThreadDepth() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.ThreadDepthColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte ThreadDepth in Tabelle TestStepHole ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.ThreadDepthColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property ThreadDepthDeviationType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.ThreadDepthDeviationTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte ThreadDepthDeviationType in Tabelle TestStepHole ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.ThreadDepthDeviationTypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property ThreadDepthLower() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.ThreadDepthLowerColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte ThreadDepthLower in Tabelle TestStepHole ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.ThreadDepthLowerColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property ThreadDepthUpper() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.ThreadDepthUpperColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte ThreadDepthUpper in Tabelle TestStepHole ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.ThreadDepthUpperColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property ThreadDepthISO() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.ThreadDepthISOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte ThreadDepthISO in Tabelle TestStepHole ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.ThreadDepthISOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property ThreadDepthPrecision() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.ThreadDepthPrecisionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte ThreadDepthPrecision in Tabelle TestStepHole ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.ThreadDepthPrecisionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property ThreadDepthTolPrecision() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.ThreadDepthTolPrecisionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte ThreadDepthTolPrecision in Tabelle TestStepHole ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.ThreadDepthTolPrecisionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property ThreadDepthUnit() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.ThreadDepthUnitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte ThreadDepthUnit in Tabelle TestStepHole ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.ThreadDepthUnitColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CountersunkHeadDiameter() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadDiameterColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CountersunkHeadDiameter in Tabelle TestStepHole ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadDiameterColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CountersunkHeadDiameterDeviationType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadDiameterDeviationTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CountersunkHeadDiameterDeviationType in Tabelle TestStepHole ist"& _ 
                            " DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadDiameterDeviationTypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CountersunkHeadDiameterLower() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadDiameterLowerColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CountersunkHeadDiameterLower in Tabelle TestStepHole ist DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadDiameterLowerColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CountersunkHeadDiameterUpper() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadDiameterUpperColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CountersunkHeadDiameterUpper in Tabelle TestStepHole ist DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadDiameterUpperColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CountersunkHeadDiameterISO() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadDiameterISOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CountersunkHeadDiameterISO in Tabelle TestStepHole ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadDiameterISOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CountersunkHeadDiameterPrecision() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadDiameterPrecisionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CountersunkHeadDiameterPrecision in Tabelle TestStepHole ist DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadDiameterPrecisionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CountersunkHeadDiameterTolPrecision() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadDiameterTolPrecisionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CountersunkHeadDiameterTolPrecision in Tabelle TestStepHole ist "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadDiameterTolPrecisionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CountersunkHeadDiameterUnit() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadDiameterUnitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CountersunkHeadDiameterUnit in Tabelle TestStepHole ist DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadDiameterUnitColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CountersunkHeadDepth() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadDepthColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CountersunkHeadDepth in Tabelle TestStepHole ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadDepthColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CountersunkHeadDepthDeviationType() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadDepthDeviationTypeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CountersunkHeadDepthDeviationType in Tabelle TestStepHole ist DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadDepthDeviationTypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CountersunkHeadDepthLower() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadDepthLowerColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CountersunkHeadDepthLower in Tabelle TestStepHole ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadDepthLowerColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CountersunkHeadDepthUpper() As Double
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadDepthUpperColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CountersunkHeadDepthUpper in Tabelle TestStepHole ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadDepthUpperColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CountersunkHeadDepthISO() As String
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadDepthISOColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CountersunkHeadDepthISO in Tabelle TestStepHole ist DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadDepthISOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CountersunkHeadDepthPrecision() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadDepthPrecisionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CountersunkHeadDepthPrecision in Tabelle TestStepHole ist DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadDepthPrecisionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CountersunkHeadDepthTolPrecision() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTestStepHole.CountersunkHeadDepthTolPrecisionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Der Wert für Spalte CountersunkHeadDepthTolPrecision in Tabelle TestStepHole ist DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableTestStepHole.CountersunkHeadDepthTolPrecisionColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
End Namespace
