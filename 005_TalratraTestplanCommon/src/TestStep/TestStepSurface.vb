' Describes a surface test step whose data properties each carry an ExportValue attribute with an
' ID, the group "Surface", a resource key, a placeholder such as "{st}" and, for enum values, a
' translator type used on export. The step type is fixed to Surface by the overridden
' TestStepType. Update and Copy both transfer the same six editable fields: SurfaceType,
' ProcessNote, MachineAllowance, the two roughness values and Direction. Copy also lets the base
' class fill its shared fields first.
Imports Talratra.Testplan.Common.Export


Namespace Talratra.Testplan.Common.TestStep
    ''' <summary>
    ''' Oberflächen-Merkmal
    ''' </summary>
    <ExportType("Surface", "ExportType_Surface")>
    Public Class TestStepSurface
        Inherits TestStepBase

        ''' <summary>
        ''' Typ nach ISO
        ''' </summary>
        <ExportValue("{59318A2C-031F-4B75-A1E4-10A2B200359C}", "Surface", "ExportValue_Surface_SurfaceType", "{st}", GetType(Export.SurfaceTypeTranslator))>
        Public Property SurfaceType As EnumSurfaceType = EnumSurfaceType.Default

        ''' <summary>
        ''' Fertigungshinweis
        ''' </summary>
        <ExportValue("{138DA17F-C88C-4CDE-85D2-E6F61827E306}", "Surface", "ExportValue_Surface_ProcessNote", "{pn}")>
        Public Property ProcessNote As String

        ''' <summary>
        ''' Bearbeitungszugabe
        ''' </summary>
        <ExportValue("{4F33BCED-A9F7-4A3B-B374-9CDA96D6AFCB}", "Surface", "ExportValue_Surface_MachineAllowance", "{ma}")>
        Public Property MachineAllowance As String

        ''' <summary>
        ''' Rauigkeitswert Ra
        ''' </summary>
        <ExportValue("{48B81BE8-EA10-499C-B7A3-C97D6FACDB23}", "Surface", "ExportValue_Surface_RoughnessValue1", "{r1}")>
        Public Property RoughnessValue1 As String

        ''' <summary>
        ''' Rauigkeitswert Rz
        ''' </summary>
        <ExportValue("{87358BEA-47DB-49F3-88F3-7B505974F50A}", "Surface", "ExportValue_Surface_RoughnessValue2", "{r2}")>
        Public Property RoughnessValue2 As String

        ''' <summary>
        ''' Starts as Undefined and is written on export through SurfaceDirectionTranslator under
        ''' the placeholder {di}.
        ''' </summary>
        <ExportValue("{271DB17D-EBEA-4349-977C-D4C6369130D1}", "Surface", "ExportValue_Surface_Direction", "{di}", GetType(Export.SurfaceDirectionTranslator))>
        Public Property Direction As EnumSurfaceDirection = EnumSurfaceDirection.Undefined

        ''' <summary>
        ''' Has no setter, so it stays Other for every instance and is exported under {dt}. Update
        ''' and Copy therefore do not transfer it.
        ''' </summary>
        <ExportValue("{2BCD52F5-17A2-4966-BCDC-63A8FA5A7526}", "Surface", "ExportValue_Surface_DimensionType", "{dt}", GetType(Export.DimensionTypeTranslator))>
        Public ReadOnly Property DimensionType As EnumDimensionType = EnumDimensionType.Other

#Region "Constructor"

        ''' <summary>
        ''' Standardkonstruktor
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

#End Region

#Region "Versionsnummer"

        ''' <summary>
        ''' Liefert den Typ des Testschrittes
        ''' </summary>
        <ExportValue("{5DC7E831-0520-492F-84C7-4F2F632DA630}", "", "ExportValue_TestStepType", "{tt}", GetType(Export.TestStepTypeTranslator))>
        Public Overrides ReadOnly Property TestStepType As EnumTestStepType
            Get
                ' The type is a constant of the class and cannot be changed by setting a value.
                ' Its export attribute uses the same ID and {tt} placeholder as in TestStepValue.
                Return EnumTestStepType.Surface
            End Get
        End Property

#End Region

#Region "Public Functions"

        ''' <summary>
        ''' Aktualisiert den Testschritt
        ''' </summary>
        Public Overrides Sub Update(ByVal sourceTestStep As TestStepBase)
            ' DirectCast requires a TestStepSurface, so any other step type raises an
            ' InvalidCastException. Only the surface fields are taken over here, and inherited
            ' fields such as Number and Name are left unchanged.
            Dim Source As TestStepSurface = DirectCast(sourceTestStep, TestStepSurface)
            Me.SurfaceType = Source.SurfaceType
            Me.ProcessNote = Source.ProcessNote
            Me.MachineAllowance = Source.MachineAllowance
            Me.RoughnessValue1 = Source.RoughnessValue1
            Me.RoughnessValue2 = Source.RoughnessValue2
            Me.Direction = Source.Direction
        End Sub

        ''' <summary>
        ''' Kopiert den Testschritt 
        ''' </summary>
        ''' <returns>Kopie des Testschritts</returns>
        Public Overrides Function Copy() As TestStepBase
            Dim NewTestStep As New TestStepSurface
            ' The base class copies its own fields into the new instance before the surface fields
            ' are set below.
            MyBase.Copy(NewTestStep)

            NewTestStep.SurfaceType = SurfaceType
            NewTestStep.ProcessNote = ProcessNote
            NewTestStep.MachineAllowance = MachineAllowance
            NewTestStep.RoughnessValue1 = RoughnessValue1
            NewTestStep.RoughnessValue2 = RoughnessValue2
            NewTestStep.Direction = Direction

            Return NewTestStep
        End Function

        ''' <summary>
        ''' Joins Number and Name with " - ", so number 12 and name Ra give "12 - Ra". An empty or
        ''' Nothing name yields only the number, because VB treats Nothing as equal to an empty
        ''' string.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim Result As String = Number
            If Name <> "" Then Result &= " - " & Name
            Return Result
        End Function

#End Region


    End Class

End Namespace
